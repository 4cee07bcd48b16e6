' Keeps the textured materials an Eyeshot Design viewport uses, which MaterialGroups.xml describes
' per material group. Also keeps model styles: .dcc text files that map a combination of three
' codes to a material group name. LoadMaterialGroups builds or refreshes the shared MaterialGroups
' list and the MaterialGroupDic name-to-index map. It reuses group objects already in the list, so
' an existing group's Material object is updated in place and not replaced. In both files the
' stored count is the highest index, not the number of entries, and every reader loops from 0 to
' it inclusive. The other methods copy these files to and from combo boxes and grids, and rewrite
' a .dcc file by reading every record into lists and writing them back.
Imports System.IO
Imports System.Windows.Forms
Imports modelViewerSuite.BELVETECVisualisation
Imports ardLibraries
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports System.Drawing

''' <summary>
''' State is held in Shared fields, so every caller sees the same lists and paths; only returnStyle
''' needs an instance.
''' </summary>
Public Class AJEBclsModelStyle
    ''' <summary>
    ''' Groups loaded from MaterialGroups.xml, without NONE. Nothing in this class clears this list,
    ''' so entries stay across loads and a group removed from the file keeps its place.
    ''' </summary>
    Public Shared MaterialGroups As New List(Of BELVETECMaterialGroup)
    ''' <summary>
    ''' Maps a group name to its index in MaterialGroups. Each LoadMaterialGroups call clears and
    ''' refills it, so it holds only the groups read in the latest load, plus White when that is
    ''' added.
    ''' </summary>
    Public Shared MaterialGroupDic As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Built from the common folder when the class is first used. TexturesPath uses forward
    ''' slashes, which Windows file APIs accept alongside backslashes.
    ''' </summary>
    Public Shared DefaultsPath As String = zdat.filePaths.commonFolder + "Visualisation\"
    Public Shared TexturesPath As String = zdat.filePaths.commonFolder + "Visualisation/Textures/"
    Public Shared StylesPath As String = zdat.filePaths.commonFolder + "Visualisation\Styles\"
    Public Shared MaterialGroupsPath As String = zdat.filePaths.commonFolder + "Visualisation\MaterialGroups.xml"

    ''' <summary>
    ''' Group for the NONE material, kept apart from MaterialGroups and the map; the viewport
    ''' overload of LoadMaterialGroups sets it up.
    ''' </summary>
    Public Shared NoneMateralGroup As BELVETECMaterialGroup

    ''' <summary>
    ''' Both flags are set by setUniqueCoding from VisUseCodePrefix.dat; no other method in this
    ''' class reads them.
    ''' </summary>
    Public Shared useUniqueCoding As Boolean = False
    Public Shared dontSortCodes As Boolean = False

    Public Shared Function materialGroupExists(name As String) As Boolean
        For Each item In AJEBclsModelStyle.MaterialGroups
            If item.Name = name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads two lines: the first for useUniqueCoding and the second for dontSortCodes. Each is
    ''' parsed by Convert.ToBoolean, so text such as True or false is accepted and other text throws
    ''' FormatException to the caller.
    ''' </summary>
    Public Shared Sub setUniqueCoding()
        Dim ssFile As String = zdat.filePaths.datafolder + "VisUseCodePrefix.dat"

        If File.Exists(ssFile) Then
            Dim reader As New StreamReader(ssFile)
            Dim line As String = reader.ReadLine()
            Dim line2 As String = reader.ReadLine()
            useUniqueCoding = Convert.ToBoolean(line)
            dontSortCodes = Convert.ToBoolean(line2)
            reader.Close()
        Else
            ' With no file, only useUniqueCoding is reset; dontSortCodes keeps its current value.
            useUniqueCoding = False
        End If
    End Sub


    ''' <summary>
    ''' Linear search by exact name. found is only set to True here, so callers start it at False.
    ''' When nothing matches, the function returns Nothing.
    ''' </summary>
    Public Shared Function returnMaterialGroup(Name As String, Optional ByRef found As Boolean = False) As BELVETECMaterialGroup
        Try
            For Each item In AJEBclsModelStyle.MaterialGroups
                If item.Name = Name Then
                    found = True
                    Return item
                End If
            Next
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Adds a White group using White.jpg to the viewport, MaterialGroups and the map, with
    ''' transparency 0, which gives full alpha. count becomes the map index, so the caller passes
    ''' MaterialGroups.Count taken before the add, which equals the index the new group gets. Any
    ''' failure, such as a missing White.jpg, is swallowed without logging, and in that case nothing
    ''' is added.
    ''' </summary>
    Private Shared Sub AddWhiteMaterial(myVP As Design, count As Integer)
        Dim matxmlPath As String
        Dim materialGroup As String
        Dim curMaterial As Eyeshot.Material
        Dim newMaterialGroup As BELVETECMaterialGroup

        Try
            matxmlPath = DefaultsPath & "MaterialGroups.xml"
            materialGroup = "White"
            curMaterial = New Eyeshot.Material("White")
            curMaterial.TextureImage = BELVETECVisualisation.ConvertToBytes(Drawing.Image.FromFile(TexturesPath & "White.jpg"))
            Dim transparency As Integer = 0
            ' Maps a transparency percentage t to alpha = 255 - 255 * t / 100, so 0 gives 255
            ' (opaque), 40 gives 153 and 100 gives 0. With UseTransparency off, alpha is forced to
            ' 255.
            transparency = 255 - (255 * (transparency / 100))
            If Not BELVETECVisLocalMVSettings.UseTransparency Then
                transparency = 255
            End If
            curMaterial.Diffuse = Color.FromArgb(transparency, 255, 255, 255)
            myVP.Materials.Add(curMaterial)
            MaterialGroups.Add(New BELVETECMaterialGroup(curMaterial, "White", "White.jpg", 255, 255, 255, 0.001, 0.001, 0))
            MaterialGroupDic.Add("White", count)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Pushes a group's transparency and texture onto the viewport material of the same name. It
    ''' then reloads that texture into the viewport's render context so the new image is used.
    ''' Errors, such as a missing texture file, set errorsFound and add a line naming the group to
    ''' refreshLog.
    ''' </summary>
    Public Shared Sub updateMaterial(curMaterialGroup As BELVETECMaterialGroup, curMaterial As Eyeshot.Material, ByRef myVP As Design)
        Dim curTransparency As Integer
        Try
            curTransparency = curMaterialGroup.Transparency
            ' Same percentage-to-alpha mapping as above. A percentage over 100 gives a negative
            ' alpha, for example 101 gives -3, which Color.FromArgb rejects with an exception that
            ' is logged below.
            curTransparency = 255 - (255 * (curTransparency / 100))
            If Not BELVETECVisLocalMVSettings.UseTransparency Then
                curTransparency = 255
            End If
            myVP.Materials(curMaterialGroup.Name).Diffuse = Color.FromArgb(curTransparency, 255, 255, 255)
            myVP.Materials(curMaterialGroup.Name).TextureImage = ConvertToBytes(Drawing.Image.FromFile(TexturesPath & curMaterialGroup.MaterialFileName))
            myVP.Materials(curMaterialGroup.Name).LoadTexture(myVP.RenderContext)
            For Each item In AJEBclsModelStyle.MaterialGroups
                If item.Name = curMaterialGroup.Name Then
                    item = curMaterialGroup
                End If
            Next

        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Material issues: " & curMaterialGroup.Name & " " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes MaterialGroups and the map from MaterialGroups.xml without touching any viewport.
    ''' Existing groups are found by name and their Material objects updated; new groups get a new
    ''' Material and are appended. A group whose read or texture load throws is logged to refreshLog
    ''' and left out of the map, while the other groups still load.
    ''' </summary>
    Public Shared Sub LoadMaterialGroups()
        Dim matxmlPath As String
        Dim materialGroup As String
        Dim curMaterial As Eyeshot.Material
        Dim newMaterialGroup As BELVETECMaterialGroup
        Dim count As Integer
        Dim groupCount As Integer
        Dim white As Boolean = False
        Dim ijk As Integer = 0
        Dim transparency As Integer

        MaterialGroupDic.Clear()

        Try
            matxmlPath = DefaultsPath & "MaterialGroups.xml"
            ' GroupListCount holds the highest Name index. With three groups it is 2, and the loop
            ' reads Name0 to Name2.
            groupCount = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups", "GroupListCount")

            For count = 0 To groupCount
                Try
                    materialGroup = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/Name" & count, "Name")

                    ' NONE is handled only by the viewport overload, into NoneMateralGroup, so it
                    ' stays out of MaterialGroups and the map.
                    If materialGroup = "NONE" Then
                        Continue For
                    End If

                    Dim existFlag As Boolean = False
                    ' Reusing the listed group keeps one group object, and one Material, per name
                    ' across repeated loads.
                    newMaterialGroup = returnMaterialGroup(materialGroup, existFlag)
                    If newMaterialGroup Is Nothing Then newMaterialGroup = New BELVETECMaterialGroup
                    If existFlag Then
                        curMaterial = newMaterialGroup.curMaterial
                    Else
                        curMaterial = New Eyeshot.Material(materialGroup)
                    End If
                    newMaterialGroup.Name = materialGroup
                    newMaterialGroup.MaterialFileName = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "Material")
                    newMaterialGroup.R = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ColourR")
                    newMaterialGroup.G = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ColourG")
                    newMaterialGroup.B = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ColourB")
                    newMaterialGroup.ScaleX = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ScaleX")
                    newMaterialGroup.ScaleY = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ScaleY")
                    newMaterialGroup.Transparency = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "Transparency")
                    curMaterial.Name = newMaterialGroup.Name
                    ' Image.FromFile throws for a missing or unreadable texture. Control then
                    ' jumps to the per-group handler before the group is listed or mapped.
                    curMaterial.TextureImage = BELVETECVisualisation.ConvertToBytes(Drawing.Image.FromFile(TexturesPath & newMaterialGroup.MaterialFileName))
                    transparency = newMaterialGroup.Transparency
                    transparency = 255 - (255 * (transparency / 100))
                    If Not BELVETECVisLocalMVSettings.UseTransparency Then
                        transparency = 255
                    End If
                    curMaterial.Diffuse = Color.FromArgb(transparency, 255, 255, 255)
                    newMaterialGroup.curMaterial = curMaterial

                    ' Only new groups are appended; a reused group keeps its earlier place in the
                    ' list.
                    If Not existFlag Then
                        MaterialGroups.Add(newMaterialGroup)
                    End If

                    If materialGroup = "White" Then
                        white = True
                    End If

                    ' The map gives the group's place in MaterialGroups, which keeps groups of earlier loads.
                    MaterialGroupDic.Add(materialGroup, MaterialGroups.IndexOf(newMaterialGroup))
                    ijk = ijk + 1

                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading materials: " & ex.Message)

                End Try

            Next

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Loads the groups as the overload above does and also keeps the viewport's material
    ''' collection in step. New materials are added to myVP, and reused ones go through
    ''' updateMaterial so their texture is reloaded. It sets up NONE first, then the listed groups,
    ''' then adds White if no group named White got past its texture load.
    ''' </summary>
    Public Shared Sub LoadMaterialGroups(ByRef myVP As Design)
        Dim matxmlPath As String = DefaultsPath & "MaterialGroups.xml"
        Dim materialGroup As String
        Dim curMaterial As Eyeshot.Material
        Dim newMaterialGroup As BELVETECMaterialGroup
        Dim count As Integer
        Dim groupCount As Integer
        Dim white As Boolean = False
        Dim ijk As Integer = 0
        Dim transparency As Integer

        MaterialGroupDic.Clear()

        Try
            Dim materialString As String = "NONE"
            Dim exists As Boolean = False
            ' NONE counts as existing when the viewport already has a material of that name.
            ' Reusing NoneMateralGroup.curMaterial then assumes an earlier call on this viewport
            ' set NoneMateralGroup; otherwise the null reference is caught below and NONE is not
            ' refreshed.
            For Each item In myVP.Materials
                If item.Name = "NONE" Then exists = True
            Next
            If Not exists Then
                NoneMateralGroup = New BELVETECMaterialGroup
            Else
                exists = True
            End If

            If exists Then
                curMaterial = NoneMateralGroup.curMaterial
            Else
                curMaterial = New Eyeshot.Material(materialString)
            End If
            NoneMateralGroup.Name = materialString
            NoneMateralGroup.MaterialFileName = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialString, "Material")
            NoneMateralGroup.R = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialString, "ColourR")
            NoneMateralGroup.G = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialString, "ColourG")
            NoneMateralGroup.B = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialString, "ColourB")
            NoneMateralGroup.ScaleX = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialString, "ScaleX")
            NoneMateralGroup.ScaleY = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialString, "ScaleY")
            NoneMateralGroup.Transparency = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialString, "Transparency")
            curMaterial.Name = NoneMateralGroup.Name
            curMaterial.TextureImage = BELVETECVisualisation.ConvertToBytes(Drawing.Image.FromFile(TexturesPath & NoneMateralGroup.MaterialFileName))
            transparency = NoneMateralGroup.Transparency
            transparency = 255 - (255 * (transparency / 100))
            If Not BELVETECVisLocalMVSettings.UseTransparency Then
                transparency = 255
            End If
            curMaterial.Diffuse = Color.FromArgb(transparency, 255, 255, 255)
            NoneMateralGroup.curMaterial = curMaterial

            ' A new NONE material is added directly; an existing one is refreshed through
            ' updateMaterial, which reloads its texture.
            If Not exists Then
                myVP.Materials.Add(curMaterial)
            Else
                updateMaterial(NoneMateralGroup, curMaterial, myVP)
            End If

        Catch ex As Exception

        End Try

        ' Any failure in the NONE step is swallowed, and the group loop runs regardless.
        Try
            groupCount = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups", "GroupListCount")

            For count = 0 To groupCount

                Try
                    materialGroup = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/Name" & count, "Name")

                    If materialGroup = "NONE" Then
                        Continue For
                    End If

                    Dim existFlag As Boolean = False
                    newMaterialGroup = returnMaterialGroup(materialGroup, existFlag)
                    If newMaterialGroup Is Nothing Then newMaterialGroup = New BELVETECMaterialGroup
                    If existFlag Then
                        curMaterial = newMaterialGroup.curMaterial
                    Else
                        curMaterial = New Eyeshot.Material(materialGroup)
                    End If
                    newMaterialGroup.Name = materialGroup
                    newMaterialGroup.MaterialFileName = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "Material")
                    newMaterialGroup.R = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ColourR")
                    newMaterialGroup.G = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ColourG")
                    newMaterialGroup.B = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ColourB")
                    newMaterialGroup.ScaleX = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ScaleX")
                    newMaterialGroup.ScaleY = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "ScaleY")
                    newMaterialGroup.Transparency = XMLHelper.Read_XML_Value(matxmlPath, "/MaterialGroups/" & materialGroup, "Transparency")
                    curMaterial.Name = newMaterialGroup.Name
                    curMaterial.TextureImage = BELVETECVisualisation.ConvertToBytes(Drawing.Image.FromFile(TexturesPath & newMaterialGroup.MaterialFileName))
                    transparency = newMaterialGroup.Transparency
                    transparency = 255 - (255 * (transparency / 100))
                    If Not BELVETECVisLocalMVSettings.UseTransparency Then
                        transparency = 255
                    End If
                    curMaterial.Diffuse = Color.FromArgb(transparency, 255, 255, 255)
                    newMaterialGroup.curMaterial = curMaterial

                    ' A new group's Material is added to the viewport and the group to the list
                    ' together. A reused group's Material is expected to be in myVP already from
                    ' an earlier call of this overload on the same viewport, so only its values
                    ' are refreshed.
                    If Not existFlag Then
                        myVP.Materials.Add(curMaterial)
                        MaterialGroups.Add(newMaterialGroup)
                    Else
                        updateMaterial(newMaterialGroup, curMaterial, myVP)
                    End If

                    If materialGroup = "White" Then
                        white = True
                    End If
                    ' The map gives the group's place in MaterialGroups, which keeps groups of earlier
                    ' loads (a group added or removed since then moves the others in the file). A name
                    ' repeated in the file makes Add throw after the group is already listed; the error
                    ' is logged.
                    MaterialGroupDic.Add(materialGroup, MaterialGroups.IndexOf(newMaterialGroup))
                    ijk = ijk + 1
                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading materials: " & ex.Message)
                End Try


            Next

        Catch ex As Exception

        End Try

        ' MaterialGroups.Count is evaluated before AddWhiteMaterial adds to the list, so it is the
        ' index White receives.
        If Not white Then
            AddWhiteMaterial(myVP, MaterialGroups.Count)
        End If

    End Sub


    ''' <summary>
    ''' CodeGroupCount is not read in this class. SectionGroupCount is the highest SectionGroup
    ''' index that returnStyle reads, and CurrentStyle names the style file it opens.
    ''' </summary>
    Public Shared CodeGroupCount As Integer
    Public Shared SectionGroupCount As Integer
    Public Shared CurrentStyle As String
    ''' <summary>
    ''' Looks up a section in StylesPath &amp; CurrentStyle &amp; .xml and copies its colour into
    ''' RGB(0) to RGB(2) and its material name into Material. CurrentStyle and SectionGroupCount
    ''' must be set first, and RGB needs at least three elements. Every group up to
    ''' SectionGroupCount is checked, so when a name repeats the last match wins; with no match, RGB
    ''' and Material are unchanged.
    ''' </summary>
    Public Sub returnStyle(SectionName As String, ByRef RGB As Integer(), ByRef Material As String)
        Dim StyleFile As String = StylesPath + CurrentStyle + ".xml"
        Dim count As Integer
        Dim tempSection As String

        For count = 0 To SectionGroupCount
            tempSection = XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle/SectionGroup" & count, "SectionName")
            If SectionName = tempSection Then
                RGB(0) = XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle/SectionGroup" & count, "ColourR")
                RGB(1) = XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle/SectionGroup" & count, "Colourg")
                RGB(2) = XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle/SectionGroup" & count, "Colourb")
                Material = XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle/SectionGroup" & count, "Material")
            End If
        Next

    End Sub
    ''' <summary>
    ''' Parallel lists that LoadAllCodes fills with one entry per .dcc record, in file order.
    ''' SectionNames holds each record's fourth line, the line the other .dcc methods read as a
    ''' material group name.
    ''' </summary>
    Public Shared Code1 As New List(Of String)
    Public Shared Code2 As New List(Of String)
    Public Shared Code3 As New List(Of String)
    Public Shared SectionNames As New List(Of String)
    Public Shared CodeCombo As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' In a .dcc file, the first line is the highest record index, followed by four lines per
    ''' record: code 1, code 2, code 3 and a material group name. A header of 1 therefore means two
    ''' records and eight lines. A repeated code triple makes CodeCombo.Add throw, and loading stops
    ''' there, with that record in the lists but not in CodeCombo. A missing file leaves everything
    ''' cleared.
    ''' </summary>
    Public Shared Sub LoadAllCodes(StyleName As String)
        Dim DCCFile As String = StylesPath + StyleName & ".dcc"
        Dim count As Integer
        Dim countA As Integer
        Dim groupCount As Integer

        Try
            Code1.Clear()
            Code2.Clear()
            Code3.Clear()
            SectionNames.Clear()
            CodeCombo.Clear()

            Dim sReader As New StreamReader(DCCFile)
            Dim templine As String
            groupCount = sReader.ReadLine

            For count = 0 To groupCount
                Dim xxCode1, xxCode2, xxCode3, tempValue, sectionName As String
                xxCode1 = sReader.ReadLine
                Code1.Add(xxCode1)
                xxCode2 = sReader.ReadLine
                Code2.Add(xxCode2)
                xxCode3 = sReader.ReadLine
                Code3.Add(xxCode3)
                sectionName = sReader.ReadLine
                SectionNames.Add(sectionName)

                tempValue = xxCode1 & "," & xxCode2 & "," & xxCode3
                ' Codes A, B and C give the key A,B,C, with the record index as value, so a triple
                ' is found in one lookup.
                CodeCombo.Add(tempValue, count)

            Next

            sReader.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Removes only the .dcc file; a style .xml of the same name in StylesPath is left in place.
    ''' </summary>
    Public Shared Sub DeleteModelStyle(Name As String)
        Dim DCCFile As String = StylesPath + Name & ".dcc"
        If File.Exists(DCCFile) Then
            File.Delete(DCCFile)
        End If
    End Sub

    ''' <summary>
    ''' Writes the first four cells of each row as one .dcc record. The header is RowCount - 1, but
    ''' only rows with a non-empty first cell are written, so the record count matches the header
    ''' when exactly one row, such as an empty last row, is left out. A row whose first cell has no
    ''' value throws on ToString and is skipped by the per-row handler.
    ''' </summary>
    Public Shared Sub SaveModelStyle(Name As String, CodeList As DataGridView)
        Dim DCCFile As String = StylesPath + Name & ".dcc"
        Dim Count As Integer

        ' The file is created or overwritten before the Try, so an error opening it reaches the
        ' caller.
        Dim sWriter As New StreamWriter(DCCFile)


        Try
            sWriter.WriteLine(CodeList.RowCount - 1)
            For Count = 0 To CodeList.RowCount - 1
                Try
                    If CodeList.Rows(Count).Cells(0).Value.ToString <> "" Then
                        sWriter.WriteLine(CodeList.Rows(Count).Cells(0).Value.ToString)
                        sWriter.WriteLine(CodeList.Rows(Count).Cells(1).Value.ToString)
                        sWriter.WriteLine(CodeList.Rows(Count).Cells(2).Value.ToString)
                        sWriter.WriteLine(CodeList.Rows(Count).Cells(3).Value.ToString)
                    End If
                Catch ex As Exception

                End Try
            Next

            sWriter.Close()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Appends one record by reading every record into lists, adding the new one and rewriting the
    ''' file with header Count - 1, so a header of 4 (five records) becomes 5. The file must exist,
    ''' because opening it is outside any handler. The Code1 to Code3 parameters hide the shared
    ''' lists of the same names here. An existing equal triple is not checked for, so a duplicate
    ''' added here stops LoadAllCodes at that record.
    ''' </summary>
    Public Shared Sub AppendCodeCombo(Name As String, Code1 As String, Code2 As String, Code3 As String, MaterialName As String)
        Dim tempGroupCount As String
        Dim groupCount As Integer
        Dim tempCode1 As String
        Dim tempCode2 As String
        Dim tempCode3 As String
        Dim tempMaterialName As String
        Dim count As Integer
        Dim DCCFile As String = StylesPath + Name & ".dcc"
        Dim tempCode1a As New List(Of String)
        Dim tempCode2a As New List(Of String)
        Dim tempCode3a As New List(Of String)
        Dim MaterialNamea As New List(Of String)

        Dim sReader As New StreamReader(DCCFile)
        tempGroupCount = sReader.ReadLine
        groupCount = tempGroupCount

        Dim xCode1, xCode2, xCode3, MatName As String

        For count = 0 To groupCount
            xCode1 = sReader.ReadLine
            tempCode1a.Add(xCode1)
            xCode2 = sReader.ReadLine
            tempCode2a.Add(xCode2)
            xCode3 = sReader.ReadLine
            tempCode3a.Add(xCode3)
            MatName = sReader.ReadLine
            MaterialNamea.Add(MatName)
        Next
        sReader.Close()

        tempCode1a.Add(Code1)
        tempCode2a.Add(Code2)
        tempCode3a.Add(Code3)
        MaterialNamea.Add(MaterialName)

        Dim sWriter As New StreamWriter(DCCFile)
        Try
            groupCount = tempCode1a.Count - 1
            sWriter.WriteLine(groupCount)
            For count = 0 To groupCount
                sWriter.WriteLine(tempCode1a(count))
                sWriter.WriteLine(tempCode2a(count))
                sWriter.WriteLine(tempCode3a(count))
                sWriter.WriteLine(MaterialNamea(count))
            Next
            sWriter.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills CodeList from a .dcc file with one row per record. Cells 0 to 2 get the codes, and
    ''' cell 3 is a combo of every material group name with the record's group selected. Cell 4 gets
    ''' the bitmap returnBitmap gives for that group's texture path. Materials maps group names to
    ''' texture paths taken from MaterialGroups.xml.
    ''' </summary>
    Public Shared Sub LoadModelStyle(ByRef Name As String, ByRef CodeList As DataGridView, ByRef bitMapStore As List(Of bitmapStoreEntry))
        Dim DCCFile As String = StylesPath + Name & ".dcc"
        Dim MatxmlPath As String = DefaultsPath + "MaterialGroups.xml"
        Dim tempValue As String
        Dim Count As Integer
        Dim GroupCount As Integer
        Dim Materials As New Dictionary(Of String, String)
        Call LoadMaterialsinDic(Materials)
        CodeList.Rows.Clear()
        Try
            Dim sReader As New StreamReader(DCCFile)
            tempValue = sReader.ReadLine

            GroupCount = tempValue

            For Count = 0 To GroupCount
                ' Rows were cleared above, so the row just added sits at index Count; Blank only
                ' fills cell 0 until the code overwrites it.
                CodeList.Rows.Add("Blank")
                With CodeList.Rows(Count)
                    tempValue = sReader.ReadLine
                    .Cells(0).Value = tempValue
                    tempValue = sReader.ReadLine
                    .Cells(1).Value = tempValue
                    tempValue = sReader.ReadLine
                    .Cells(2).Value = tempValue
                    ' Items are filled before the value is set, so the stored group name is one of
                    ' the combo's items.
                    PopulateMaterialGroupList_DGV(DirectCast(.Cells(3), DataGridViewComboBoxCell), Materials)

                    tempValue = sReader.ReadLine
                    .Cells(3).Value = tempValue
                    Try
                        ' A group name missing from Materials throws KeyNotFoundException here;
                        ' only the image is skipped, and the row stays.
                        .Cells(4).Value = bitmapStoreEntry.returnBitmap((Materials(tempValue)), bitMapStore, True)
                    Catch ex As Exception

                    End Try

                End With

            Next

            sReader.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds name-to-texture-path pairs, so a group whose Material is Grass.jpg maps to TexturesPath
    ''' &amp; Grass.jpg. Unlike LoadMaterialGroups, this includes NONE. A name already present makes
    ''' Add throw and ends the loop, keeping the entries added so far.
    ''' </summary>
    Public Shared Sub LoadMaterialsinDic(ByRef myMaterials As Dictionary(Of String, String))
        Dim MatxmlPath As String = DefaultsPath + "MaterialGroups.xml"
        Dim materialGroup, materialImageName As String
        Dim count, groupCount As Integer
        Try
            groupCount = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups", "GroupListCount")
            For count = 0 To groupCount
                materialGroup = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/Name" & count, "Name")
                materialImageName = TexturesPath + XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "Material")
                myMaterials.Add(materialGroup, materialImageName)
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lists every group name in file order, NONE included; an error ends the loop and keeps the
    ''' names added so far.
    ''' </summary>
    Public Shared Sub LoadMaterialsinCombo(ByRef myCombo As ComboBox)
        Dim MatxmlPath As String = DefaultsPath + "MaterialGroups.xml"
        Dim materialGroup As String
        Dim count, groupCount As Integer
        myCombo.Items.Clear()

        Try
            groupCount = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups", "GroupListCount")
            For count = 0 To groupCount
                materialGroup = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/Name" & count, "Name")
                myCombo.Items.Add(materialGroup)
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lists the SectionName of SectionGroup0 up to SectionListCount from the style's .xml file and
    ''' shows the first one as the text.
    ''' </summary>
    Public Shared Sub LoadModelStyleMaterialGroups(Name As String, ByRef SectionList As ComboBox)
        Dim StyleFile As String = StylesPath + Name & ".xml"
        Dim SectionNames As String
        Dim Count As Integer
        Dim GroupCount As Integer

        Try
            SectionList.Items.Clear()
            SectionNames = XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle", "SectionListCount")
            GroupCount = SectionNames
            For Count = 0 To GroupCount
                SectionList.Items.Add(XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle/SectionGroup" & Count, "SectionName"))
                If Count = 0 Then SectionList.Text = XMLHelper.Read_XML_Value(StyleFile, "/ModelStyle/SectionGroup" & Count, "SectionName")
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds one entry per file: its name with the last four characters cut, which removes a
    ''' three-letter extension such as .dcc or .xml. A style stored as both files therefore appears
    ''' twice, and names of four characters or fewer are skipped.
    ''' </summary>
    Public Shared Sub LoadModelStyles(ByRef StyleList As ComboBox)
        Dim StyleDirectory As New DirectoryInfo(StylesPath)
        Dim fil As FileInfo() = StyleDirectory.GetFiles()
        Dim a As FileInfo
        Dim Count As Integer = 0
        StyleList.Items.Clear()
        For Each a In fil
            If a.Name.Length > 4 Then
                StyleList.Items.Add(a.Name.ToString.Substring(0, a.Name.ToString.Length - 4))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the material group of the first .dcc record whose three codes equal the given ones
    ''' in order, or Nothing when none match. The file must exist, because opening it is not
    ''' guarded.
    ''' </summary>
    Public Shared Function returnMaterialGroup(Name As String, Code1 As String, Code2 As String, Code3 As String) As String
        Dim DCCFile As String = StylesPath + Name & ".dcc"
        Dim tempGroupCount As String
        Dim groupCount As Integer
        Dim count As Integer

        Dim tempcode1, tempCode2, tempCode3, tempValue As String
        Dim tempCode1a As New List(Of String)
        Dim tempCode2a As New List(Of String)
        Dim tempCode3a As New List(Of String)
        Dim tempvaluea As New List(Of String)

        Dim sReader As New StreamReader(DCCFile)

        tempGroupCount = sReader.ReadLine
        groupCount = tempGroupCount

        For count = 0 To groupCount
            tempcode1 = sReader.ReadLine
            tempCode2 = sReader.ReadLine
            tempCode3 = sReader.ReadLine
            tempValue = sReader.ReadLine

            If Code1 = tempcode1 And Code2 = tempCode2 And Code3 = tempCode3 Then
                sReader.Close()
                Return tempValue
            End If
        Next

        sReader.Close()

    End Function

    ''' <summary>
    ''' True when each a code occurs somewhere among the three b codes, in any order, so (X, Y, Z)
    ''' matches (Z, X, Y). Occurrences are not counted, so (X, X, Y) also matches (X, Y, Q).
    ''' </summary>
    Private Shared Function CheckSimiliarCodes(aCode1 As String, aCode2 As String, aCode3 As String, bCode1 As String, bCode2 As String, bCode3 As String) As Boolean
        Dim ListOfCodes As New List(Of String)

        Dim Code1Found, Code2Found, Code3Found As Boolean
        Code1Found = False
        Code2Found = False
        Code3Found = False
        ListOfCodes.Add(bCode1)
        ListOfCodes.Add(bCode2)
        ListOfCodes.Add(bCode3)
        If ListOfCodes.Contains(aCode1) Then Code1Found = True
        If ListOfCodes.Contains(aCode2) Then Code2Found = True
        If ListOfCodes.Contains(aCode3) Then Code3Found = True

        If Code1Found And Code2Found And Code3Found Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sets NewMaterialGroup on every .dcc record that matches, then rewrites the whole file. A
    ''' match means the same codes in the same order when ApplySimiliar is False, or in any order
    ''' via CheckSimiliarCodes when True. All matching records change, not only the first. Errors
    ''' are swallowed, and if reading fails the file is not rewritten.
    ''' </summary>
    Public Shared Sub setMaterialGroup(Name As String, Code1 As String, Code2 As String, Code3 As String, NewMaterialGroup As String, ApplySimiliar As Boolean)
        Dim DCCFile As String = StylesPath + Name & ".dcc"
        Dim tempGroupCount As String
        Dim groupCount As Integer
        Dim count As Integer

        Dim tempcode1, tempCode2, tempCode3, tempValue As String
        Dim tempCode1a As New List(Of String)
        Dim tempCode2a As New List(Of String)
        Dim tempCode3a As New List(Of String)
        Dim tempvaluea As New List(Of String)


        Try
            Dim sReader As New StreamReader(DCCFile)

            tempGroupCount = sReader.ReadLine
            groupCount = tempGroupCount

            For count = 0 To groupCount
                tempcode1 = sReader.ReadLine
                tempCode2 = sReader.ReadLine
                tempCode3 = sReader.ReadLine
                tempValue = sReader.ReadLine
                If ApplySimiliar Then
                    If CheckSimiliarCodes(Code1, Code2, Code3, tempcode1, tempCode2, tempCode3) Then
                        tempValue = NewMaterialGroup
                    End If
                End If
                If Not ApplySimiliar Then
                    If Code1 = tempcode1 And Code2 = tempCode2 And Code3 = tempCode3 Then
                        tempValue = NewMaterialGroup
                    End If
                End If
                tempCode1a.Add(tempcode1)
                tempCode2a.Add(tempCode2)
                tempCode3a.Add(tempCode3)
                tempvaluea.Add(tempValue)
            Next

            sReader.Close()

            Dim sWriter As New StreamWriter(DCCFile)

            Try
                ' Records are written back in the order they were read, so only the fourth line of
                ' matching records differs.
                groupCount = tempCode1a.Count - 1
                sWriter.WriteLine(groupCount)

                For count = 0 To groupCount
                    sWriter.WriteLine(tempCode1a(count))
                    sWriter.WriteLine(tempCode2a(count))
                    sWriter.WriteLine(tempCode3a(count))
                    sWriter.WriteLine(tempvaluea(count))
                Next

                sWriter.Close()

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Lists the styles after a Surface Analysis entry and a separator line, and shows the first
    ''' style found as the text. GetFiles promises no order, so which style that is depends on the
    ''' directory listing.
    ''' </summary>
    Public Shared Sub LoadRoadStyles(myCombo As ComboBox)
        Dim StyleDirectory As New DirectoryInfo(StylesPath)
        Dim fil As FileInfo() = StyleDirectory.GetFiles()
        Dim a As FileInfo
        Dim Count As Integer = 0

        myCombo.Items.Clear()
        myCombo.Items.Add("Surface Analysis")
        myCombo.Items.Add("---------------------------------------")
        For Each a In fil

            If a.Name.Length > 4 Then
                myCombo.Items.Add(a.Name.ToString.Substring(0, a.Name.ToString.Length - 4))
                If Count = 0 Then
                    myCombo.Text = a.Name.ToString.Substring(0, a.Name.ToString.Length - 4)
                    Count = 1
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the grid back to MaterialGroups.xml in the layout that the grid overload of
    ''' LoadMaterialGroups reads. Cell 0 gives the name, cell 1's back colour the colour, cell 2's
    ''' tooltip the texture file name, and cells 3 to 5 ScaleX, ScaleY and Transparency. Any error
    ''' shows a message box with the stack trace and stops writing the remaining rows.
    ''' </summary>
    Public Shared Sub SaveMaterialGroups(GroupList As DataGridView, GlobalTransparency As Boolean)
        Dim MatxmlPath As String = DefaultsPath + "MaterialGroups.xml"
        Try
            ' The transparency switch is saved to the settings file only when RefreshFilePath is
            ' set; otherwise UseTransparency is left unchanged.
            If RefreshFilePath <> "" Then
                BELVETECVisLocalMVSettings.UseTransparency = GlobalTransparency
                BELVETECVisLocalMVSettings.write(RefreshFilePath)
            End If

            ' The header is RowCount - 1, and the loop writes rows 0 to RowCount - 1, so three
            ' rows give a header of 2 and entries Name0 to Name2.
            XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups", "GroupListCount", GroupList.RowCount - 1)
            For Count As Integer = 0 To GroupList.RowCount - 1
                Dim stringValue As String = GroupList.Rows(Count).Cells(0).Value.ToString
                ' Spaces are removed because the name becomes an XML element name in the path
                ' /MaterialGroups/name, and XML names cannot contain spaces. The cleaned name is
                ' written back to the grid so the following lines use it.
                stringValue = stringValue.Replace(" ", "")
                GroupList.Rows(Count).Cells(0).Value = stringValue
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/Name" & Count, "Name", stringValue)
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/" & GroupList.Rows(Count).Cells(0).Value.ToString, "ColourR", GroupList.Rows(Count).Cells(1).Style.BackColor.R)
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/" & GroupList.Rows(Count).Cells(0).Value.ToString, "ColourG", GroupList.Rows(Count).Cells(1).Style.BackColor.G)
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/" & GroupList.Rows(Count).Cells(0).Value.ToString, "ColourB", GroupList.Rows(Count).Cells(1).Style.BackColor.B)
                ' The texture file name comes from the tooltip, where the loader stores it, since
                ' cell 2 holds the image itself.
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/" & GroupList.Rows(Count).Cells(0).Value.ToString, "Material", GroupList.Rows(Count).Cells(2).ToolTipText)
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/" & GroupList.Rows(Count).Cells(0).Value.ToString, "ScaleX", GroupList.Rows(Count).Cells(3).Value.ToString)
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/" & GroupList.Rows(Count).Cells(0).Value.ToString, "ScaleY", GroupList.Rows(Count).Cells(4).Value.ToString)
                XMLHelper.Write_XML_Value(MatxmlPath, "/MaterialGroups/" & GroupList.Rows(Count).Cells(0).Value.ToString, "Transparency", GroupList.Rows(Count).Cells(5).Value.ToString)
            Next

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the editing grid from MaterialGroups.xml and sets the checkbox from the current
    ''' UseTransparency setting. Each row holds the name, the colour as cell 1's back colour, the
    ''' texture image with its file name in the tooltip, and the scale and transparency values. A
    ''' missing texture or a colour component outside 0 to 255 stops the load at that group, keeping
    ''' its partly filled row and the rows before it.
    ''' </summary>
    Public Shared Sub LoadMaterialGroups(ByRef GroupList As DataGridView, ByRef Transparency As CheckBox)
        Dim MatxmlPath As String = DefaultsPath + "MaterialGroups.xml"
        Dim materialGroup As String
        Dim count, groupCount As Integer

        GroupList.Rows.Clear()
        Try
            Transparency.Checked = BELVETECVisLocalMVSettings.UseTransparency

        Catch ex As Exception

        End Try

        Try
            groupCount = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups", "GroupListCount")
            For count = 0 To groupCount
                materialGroup = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/Name" & count, "Name")
                GroupList.Rows.Add(materialGroup)
                With GroupList.Rows(count)
                    .Cells(0).Value = materialGroup
                    Dim style As New DataGridViewCellStyle()
                    style.BackColor = Color.FromArgb(XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "ColourR"), XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "ColourG"), XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "ColourB"))
                    .Cells(1).Style = style
                    .Cells(2).Value = Drawing.Image.FromFile(TexturesPath & XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "Material"))
                    .Cells(2).ToolTipText = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "Material")
                    .Cells(3).Value = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "ScaleX")
                    .Cells(4).Value = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "ScaleY")
                    .Cells(5).Value = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/" & materialGroup, "Transparency")

                End With

            Next

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Fills the combo in this order: Surface Analysis and a separator; optionally the two aerial
    ''' photo options and a second separator; optionally an Aerial Imagery heading; then every group
    ''' name from MaterialGroups.xml. The first group name, not a fixed entry, becomes the shown
    ''' text.
    ''' </summary>
    Public Shared Sub PopulateMaterialGroupList(ByRef myCombo As ComboBox, IncludeAerial As Boolean, Optional includeAerialHeading As Boolean = False)
        Dim MatxmlPath As String = DefaultsPath & "MaterialGroups.xml"
        Dim materialGroup As String
        Dim count, groupCount As Integer
        Dim tempImage As Bitmap
        myCombo.Items.Clear()
        myCombo.Items.Add("Surface Analysis")
        myCombo.Items.Add("---------------------------------------")
        If IncludeAerial Then
            myCombo.Items.Add("Image from Drawing (Aerial Photo)")
            myCombo.Items.Add("Image from Satellite (Aerial Photo)")
            myCombo.Items.Add("---------------------------------------")

        End If
        If includeAerialHeading Then
            myCombo.Items.Add("Aerial Imagery")
        End If

        Try
            groupCount = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups", "GroupListCount")
            For count = 0 To groupCount
                materialGroup = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/Name" & count, "Name")
                myCombo.Items.Add(materialGroup)
                If count = 0 Then myCombo.Text = materialGroup
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Fills a grid combo cell with the keys of myMaterials in the dictionary's enumeration order
    ''' and selects the first; an empty dictionary leaves the cell with no items and its value
    ''' unchanged.
    ''' </summary>
    Public Shared Sub PopulateMaterialGroupList_DGV(ByRef myCombo As DataGridViewComboBoxCell, myMaterials As Dictionary(Of String, String))
        Dim first As Boolean = True
        myCombo.Items.Clear()
        Try
            Dim ijcount As Integer = myMaterials.Count - 1
            For Each item In myMaterials
                Dim groupName = item.Key
                myCombo.Items.Add(groupName)
                If first Then
                    myCombo.Value = groupName
                    first = False
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Fills a grid combo cell the way PopulateMaterialGroupList fills a combo box: an optional
    ''' Surface Analysis entry and separator, then the group names from MaterialGroups.xml, with the
    ''' first group selected.
    ''' </summary>
    Public Shared Sub PopulateMaterialGroupList_DGV(ByRef myCombo As DataGridViewComboBoxCell, addAnalysis As Boolean)
        Dim MatxmlPath As String = DefaultsPath & "MaterialGroups.xml"
        Dim materialGroup As String
        Dim count, groupCount As Integer
        myCombo.Items.Clear()

        If addAnalysis Then
            myCombo.Items.Add("Surface Analysis")
            myCombo.Items.Add("---------------------------------------")
        End If

        Try
            groupCount = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups", "GroupListCount")
            For count = 0 To groupCount
                materialGroup = XMLHelper.Read_XML_Value(MatxmlPath, "/MaterialGroups/Name" & count, "Name")
                myCombo.Items.Add(materialGroup)
                If count = 0 Then myCombo.Value = materialGroup
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Appends to MaterialGroupList each material group used in a .dcc file that the list does not
    ''' yet hold, keeping the entries already there. With the list holding Grass and records using
    ''' Grass, Road, Grass, the list ends as Grass, Road. Errors, including a missing file, are
    ''' swallowed and keep what was added.
    ''' </summary>
    Public Shared Sub returnMaterialList(ByVal Name As String, ByRef MaterialGroupList As List(Of String))
        Dim DCCFile As String = StylesPath + Name & ".dcc"

        Dim tempGroupCount As String
        Dim groupCount As Integer
        Dim count As Integer
        Dim countb As Integer

        Dim tempcode1, tempCode2, tempCode3, tempValue As String
        Dim tempCode1a As New List(Of String)
        Dim tempCode2a As New List(Of String)
        Dim tempCode3a As New List(Of String)
        Dim tempvaluea As New List(Of String)
        Dim matFound As Boolean

        Try
            Dim sReader As New StreamReader(DCCFile)

            tempGroupCount = sReader.ReadLine

            groupCount = tempGroupCount

            For count = 0 To groupCount
                matFound = False
                tempcode1 = sReader.ReadLine
                tempCode2 = sReader.ReadLine
                tempCode3 = sReader.ReadLine
                tempValue = sReader.ReadLine
                For countb = 0 To MaterialGroupList.Count - 1
                    If tempValue = MaterialGroupList(countb) Then matFound = True
                Next
                If Not matFound Then
                    MaterialGroupList.Add(tempValue)
                End If
            Next

            sReader.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same listing as LoadRoadStyles, but into a grid combo cell, whose Value rather than Text is
    ''' set to the first style found.
    ''' </summary>
    Public Shared Sub PopulateDesignStylesList_DGV(ByRef myCombo As DataGridViewComboBoxCell)
        Dim StyleDirectory As New DirectoryInfo(StylesPath)
        Dim fil As FileInfo() = StyleDirectory.GetFiles()
        Dim a As FileInfo
        Dim Count As Integer = 0

        myCombo.Items.Clear()
        myCombo.Items.Add("Surface Analysis")
        myCombo.Items.Add("---------------------------------------")
        For Each a In fil

            If a.Name.Length > 4 Then
                myCombo.Items.Add(a.Name.ToString.Substring(0, a.Name.ToString.Length - 4))
                If Count = 0 Then
                    myCombo.Value = a.Name.ToString.Substring(0, a.Name.ToString.Length - 4)
                    Count = 1
                End If
            End If
        Next

    End Sub

End Class
