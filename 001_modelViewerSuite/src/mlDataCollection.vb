' Gathers road-design alignments and templates into two grids where each row gets a type label,
' then writes the labelled alignments to a tab-separated file and uploads it by FTP. init must run
' first, because it fills the shared EB, FP and saw-cut lists from each string's variation data,
' and returnAlignmentType reads those lists when populateAlignmentData preselects a type for each
' row. The template grid must be filled before the alignment grid, because
' returnTemplateTypeApplied reads template names and their chosen types from it. Template types
' are kept in a file with two lines per entry in the common folder. Combo texts map to single
' letters through paired lookup functions that must stay in step with the combo lists.
Imports ardLibraries
Imports ardLibraries.modPublics
Imports LANTERIXApi
Imports EPPlus.Core.Extensions
Imports System.Security.Cryptography
Imports ardLibraries.modPublics.database
Public Class mlDataCollection
    Public Shared templatePath As String
    ''' <summary>
    ''' Set by createMLAlignmentFile to the local path of the last TSV file it wrote.
    ''' </summary>
    Public Shared alignmentPath As String
    ''' <summary>
    ''' Codes passed to init; each variation code is compared with them after its first character is
    ''' removed.
    ''' </summary>
    Public Shared assumedEBCode As String = ""
    Public Shared assumedFPCode As String = ""
    ''' <summary>
    ''' Filled by init and searched by returnAlignmentType with an upper-cased alignment name, so an
    ''' entry matches only if it equals that upper-cased name.
    ''' </summary>
    Public Shared alignmentsThatControlEB As New List(Of String)
    Public Shared alignmentsThatControlFP As New List(Of String)
    Public Shared alignmentsThatControlSawCut As New List(Of String)
    ''' <summary>Where the upload's fixed address goes: empty for its own server, else the scheme and host of an FTP
    ''' receiver on this machine (the setting ML_UPLOAD_ADDRESS, for example ftp://127.0.0.1:2121).</summary>
    Public Shared UploadAddress As String = Environment.GetEnvironmentVariable("ML_UPLOAD_ADDRESS")

    ''' <summary>
    ''' Recolours both grids after edits: rows still labelled "None of these options" in column 1
    ''' turn light blue, and every other row is reset to white.
    ''' </summary>
    Public Shared Sub updateDGVDisplay(curTemplateDGV As DataGridView, curAlignmentDGV As DataGridView)
        For Each curRow As DataGridViewRow In curTemplateDGV.Rows
            If curRow.Cells(1).Value = "None of these options" Then
                curRow.DefaultCellStyle.BackColor = Color.LightBlue
            Else
                curRow.DefaultCellStyle.BackColor = Color.White
            End If
        Next
        For Each curRow As DataGridViewRow In curAlignmentDGV.Rows
            If curRow.Cells(1).Value = "None of these options" Then
                curRow.DefaultCellStyle.BackColor = Color.LightBlue
            Else
                curRow.DefaultCellStyle.BackColor = Color.White
            End If
        Next
    End Sub


    ''' <summary>
    ''' Sends the whole file in one request: the file is read into memory so ContentLength can be
    ''' set before the stream is opened. Failures inside the Try are shown in a message box and are
    ''' not passed to the caller. A URI that WebRequest.Create rejects throws before the Try is
    ''' reached.
    ''' </summary>
    Private Shared Sub FtpUploadFile(ByVal filetoupload As String, ByVal ftpuri As String, ByVal ftpusername As String, ByVal ftppassword As String)
        Dim myFtpWebRequest As System.Net.FtpWebRequest
        myFtpWebRequest = DirectCast(System.Net.WebRequest.Create(ftpuri), System.Net.FtpWebRequest)
        Try
            myFtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            myFtpWebRequest.Credentials = New System.Net.NetworkCredential(ftpusername, ftppassword)
            Dim fileBuffer As Byte() = System.IO.File.ReadAllBytes(filetoupload)
            myFtpWebRequest.ContentLength = fileBuffer.Length
            Using requestStream = myFtpWebRequest.GetRequestStream
                requestStream.Write(fileBuffer, 0, fileBuffer.Length)
                requestStream.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates or overwrites the file and writes one list entry per line; an empty list leaves an
    ''' empty file.
    ''' </summary>
    Public Shared Sub writeTSVFile(filePath As String, dataList As List(Of String))
        Dim writer As New IO.StreamWriter(filePath)
        For Each curString In dataList
            writer.WriteLine(curString)
        Next
        writer.Close()
    End Sub

    ''' <summary>
    ''' Adds one row per template name, using the list named by the first entry that
    ''' returnStringList yields; when that yields nothing, no rows are added. Rows are appended
    ''' without clearing the grid. Column 1 must be a combo cell, and it is filled with the template
    ''' types before its value is set, so the value is always one of its items.
    ''' </summary>
    Public Shared Sub populateTemplateDGV(curDGV As DataGridView)
        Dim templateList As New List(Of String)
        Dim templateList1 As New List(Of String)
        Dim listName As String
        LANTERIXApi.Lists.returnStringList(templateList, False)
        If templateList.Count > 0 Then
            listName = templateList(0)
            templateList1 = LANTERIXApi.Strings.returnLocalTemplate(listName)
            For Each curString In templateList1
                curDGV.Rows.Add(curString)
                Dim curRow As DataGridViewRow = curDGV.Rows.Item(curDGV.RowCount - 1)
                Dim curCombo = DirectCast(curRow.Cells(1), DataGridViewComboBoxCell)
                populateTemplateTypeCombo(curCombo)
                ' getTemplateType returns Nothing when the file or the name is absent, and VB
                ' compares Nothing as equal to "", so templates with no saved type fall to "None
                ' of these options".
                Dim retrievedTemplateType As String = getTemplateType(curString)
                If retrievedTemplateType = "" Then
                    curRow.Cells(1).Value = "None of these options"
                    curRow.DefaultCellStyle.BackColor = Color.LightBlue
                Else
                    curRow.Cells(1).Value = retrievedTemplateType
                    curRow.DefaultCellStyle.BackColor = Color.White
                End If
                If curRow.Cells(1).Value = "None of these options" Then
                    curRow.DefaultCellStyle.BackColor = Color.LightBlue
                Else
                End If
            Next
        Else
        End If
    End Sub

    ''' <summary>
    ''' These texts must match returnTemplateType exactly, since it turns them into letters by
    ''' string equality.
    ''' </summary>
    Public Shared Sub populateTemplateTypeCombo(curCombo As DataGridViewComboBoxCell)
        curCombo.Items.Add("Urban")
        curCombo.Items.Add("Rural")
        curCombo.Items.Add("Typical kerb only")
        curCombo.Items.Add("Mountable kerb only")
        curCombo.Items.Add("Half urban road")
        curCombo.Items.Add("Edge of bitumen (road)")
        curCombo.Items.Add("Footpath")
        curCombo.Items.Add("None of these options")
    End Sub

    ''' <summary>
    ''' Maps a template combo text to a letter from A to G, or to "-" for "None of these options";
    ''' any other text leaves the result as Nothing.
    ''' </summary>
    Public Shared Function returnTemplateType(templateTypeString As String) As String
        If templateTypeString = "Urban" Then
            returnTemplateType = "A"
        Else
            If templateTypeString = "Rural" Then
                returnTemplateType = "B"
            Else
                If templateTypeString = "Typical kerb only" Then
                    returnTemplateType = "C"
                Else
                    If templateTypeString = "Mountable kerb only" Then
                        returnTemplateType = "D"
                    Else
                        If templateTypeString = "Half urban road" Then
                            returnTemplateType = "E"
                        Else
                            If templateTypeString = "Edge of bitumen (road)" Then
                                returnTemplateType = "F"
                            Else
                                If templateTypeString = "Footpath" Then
                                    returnTemplateType = "G"
                                Else
                                    If templateTypeString = "None of these options" Then 'previously blank ("")
                                        returnTemplateType = "-"
                                    Else
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads mlTemplateData.dat as pairs of lines (name, then type) and keeps the type from the
    ''' last pair whose name matches, so later saves override earlier ones. Returns Nothing if the
    ''' file does not exist or no name matches. If the file has an odd number of lines, the last
    ''' ReadLine returns Nothing.
    ''' </summary>
    Public Shared Function getTemplateType(templateName As String) As String
        Dim curFile As String = zdat.filePaths.commonFolder & "mlTemplateData.dat"
        If IO.File.Exists(curFile) Then
            Dim reader As New IO.StreamReader(curFile)
            Do While reader.Peek <> -1
                Dim curTemplateName As String = reader.ReadLine
                Dim curTemplateType As String = reader.ReadLine
                If templateName = curTemplateName Then getTemplateType = curTemplateType
            Loop
            reader.Close()
        End If
    End Function


    ''' <summary>
    ''' Appends each row's name and type as a pair of lines and never truncates the file, so entries
    ''' accumulate; because getTemplateType keeps the last match, the newest save is the one that
    ''' counts. The file is opened and closed once per row.
    ''' </summary>
    Public Shared Sub saveTemplateData(curDGV As DataGridView)
        Dim filePath As String = zdat.filePaths.commonFolder & "mlTemplateData.dat"
        For Each curRow As DataGridViewRow In curDGV.Rows
            Using writer As IO.StreamWriter = IO.File.AppendText(filePath)
                writer.WriteLine(curRow.Cells(0).Value)
                writer.WriteLine(curRow.Cells(1).Value)
                writer.Close()
            End Using
        Next
    End Sub


    ''' <summary>
    ''' Writes one line per alignment row whose chosen type is not "-", records the file path in
    ''' alignmentPath, then uploads the file under the project GUID's name.
    ''' </summary>
    Public Shared Sub createMLAlignmentFile(curDGV As DataGridView, projectGUID As String)
        Dim output As New List(Of String)
        Dim outputFile As String
        Dim chainage As Integer
        Dim northing As Integer
        Dim easting As Integer
        Dim roadKm As Integer

        outputFile = zdat.filePaths.datafolder & projectGUID & "_mlAlignmentData.tsv"

        ' The country is read once and goes into the first column of every line.
        Dim curCountry As String = country.returnCOuntry
        For Each curRow As DataGridViewRow In curDGV.Rows
            Dim curName As String = curRow.Cells(0).Value
            ' Combo text that returnAlignmentTypeChar does not recognise gives Nothing, which does
            ' not equal "-", so such a row is still written, with an empty type column.
            Dim alignmentTypeChar As String = returnAlignmentTypeChar(curRow.Cells(1).Value)
            If alignmentTypeChar = "-" Then
            Else


                Call LANTERIXApi.Alignments.returnAlignmentDetails(curName, chainage, northing, easting, roadKm)


                Dim curLine As String = ""

                ' Columns are country, name, chainage, northing, easting, road km and type letter,
                ' each followed by a tab, including the last.
                curLine = curCountry & Convert.ToChar(9)
                curLine = curLine & curName & Convert.ToChar(9)
                curLine = curLine & chainage & Convert.ToChar(9)
                curLine = curLine & northing & Convert.ToChar(9)
                curLine = curLine & easting & Convert.ToChar(9)
                curLine = curLine & roadKm & Convert.ToChar(9)
                curLine = curLine & alignmentTypeChar & Convert.ToChar(9)

                output.Add(curLine)
            End If


        Next

        alignmentPath = outputFile


        writeTSVFile(outputFile, output)
        System.Threading.Thread.Sleep(2000)
        Dim uploadUri As String = "ftp://mluser@ftp.example/htdocs/MLAlignments/" & projectGUID & "_mlAlignmentData.tsv"
        ' When UploadAddress is set, only the path of the fixed URI is kept and appended to that
        ' address, so the user name in the fixed URI is dropped while the credentials are still
        ' passed separately. Trailing slashes are trimmed from the address so that the path's
        ' leading slash gives exactly one slash at the join.
        If Not String.IsNullOrEmpty(UploadAddress) Then uploadUri = UploadAddress.TrimEnd("/"c) & New Uri(uploadUri).AbsolutePath
        FtpUploadFile(outputFile, uploadUri, "mluser", "<FTP_PASSWORD>")
    End Sub


    ''' <summary>
    ''' Clears the three shared control lists, rebuilds them and stores the EB and FP codes, so it
    ''' must run before populateAlignmentData and again whenever the codes or the design change. It
    ''' scans each alignment's variation data: widen-to-alignment and set-code items add their
    ''' target to the EB or FP list when their code matches, and insert-levels items add their
    ''' alignment to the saw-cut list. The lists can hold duplicates, since only membership is
    ''' tested later.
    ''' </summary>
    Public Shared Sub init(ebCode As String, fpCode As String)
        'create a list of all alignments which control the location of the edge of bitumen with a templated or tied verge
        'alignmentsThatControlEB
        'create a list of all alignments which control the location of the footpath
        'alignmentsThatControlFP
        'create a list of all alignments which control the location of the saw cut


        Dim alignmentList As New List(Of String)

        alignmentsThatControlEB.Clear()
        alignmentsThatControlFP.Clear()
        alignmentsThatControlSawCut.Clear()

        LANTERIXApi.Lists.returnStringList(alignmentList, False)

        assumedEBCode = ebCode
        assumedFPCode = fpCode
        For Each alignmentName In alignmentList
            Dim dsnData As New List(Of IAJEBDesignData)
            dsnData = LANTERIXApi.Strings.returnVariationData(alignmentName)
            If dsnData IsNot Nothing Then
                For Each curDsnDataItem In dsnData
                    If curDsnDataItem.type = BELVETECDesignDataEnums.BELVETECDesignData.ajedtWidenToAlignment Then
                        Dim curWiden As AJEBvarWidenToAlignment = DirectCast(curDsnDataItem, AJEBvarWidenToAlignment)
                        ' The first character of the code is dropped before comparison, and the
                        ' shortened code is written back to the item's code field; an empty code
                        ' makes Remove throw.
                        curWiden.code = curWiden.code.Remove(0, 1)
                        If curWiden.code = assumedEBCode Then 'accounts for any templated codes applied to material widenings
                            alignmentsThatControlEB.Add(curWiden.alignment)
                        Else

                        End If
                        ' This is a separate If and not an ElseIf: when the EB and FP codes are
                        ' equal, the same alignment goes into both lists.
                        If curWiden.code = assumedFPCode Then 'accounts for any templated codes applied to material widenings
                            alignmentsThatControlFP.Add(curWiden.alignment)
                        Else

                        End If
                    Else
                    End If
                    ' Set-code items contribute their referenceString, not an alignment field.
                    If curDsnDataItem.type = BELVETECDesignDataEnums.BELVETECDesignData.ajedtSetCodeToString Then
                        Dim curSetCode As AJEBvarSetCodeToString = DirectCast(curDsnDataItem, AJEBvarSetCodeToString)
                        curSetCode.code = curSetCode.code.Remove(0, 1)
                        If curSetCode.code = assumedEBCode Then
                            alignmentsThatControlEB.Add(curSetCode.referenceString)
                        Else

                        End If
                        If curSetCode.code = assumedFPCode Then
                            alignmentsThatControlFP.Add(curSetCode.referenceString)
                        Else

                        End If
                    Else
                    End If

                    If curDsnDataItem.type = BELVETECDesignDataEnums.BELVETECDesignData.ajedtInsertLevels Then
                        Dim curInsLevels As AJEBvarInsertWithInterpolatedLevels = DirectCast(curDsnDataItem, AJEBvarInsertWithInterpolatedLevels)
                        ' Insert-levels items are added whatever their code; only an empty
                        ' alignment name is skipped.
                        If curInsLevels.alignment <> "" Then
                            alignmentsThatControlSawCut.Add(curInsLevels.alignment)
                        Else

                        End If
                    End If

                Next

            End If

        Next


    End Sub

    ''' <summary>
    ''' Clears the alignment grid and refills it from the current alignment list, skipping names the
    ''' filters below reject, and preselects each row's type from returnAlignmentType. Each row
    ''' needs a combo cell at index 1 for the type, and the template grid must already be filled.
    ''' </summary>
    Public Shared Sub populateAlignmentData(curAlignmentDGV As DataGridView, curTemplateDGV As DataGridView)
        'In this sub curAlignmentDGV is presumed to have only one column
        Dim alignmentList As New List(Of String)
        LANTERIXApi.Lists.returnAlignmentList(alignmentList, False)
        curAlignmentDGV.Rows.Clear()

        For Each curAlignment In alignmentList
            Dim curAlignmentType As String = CStr(LANTERIXApi.Strings.returnStringType(curAlignment))
            Dim alignmentValid As Boolean = True
            ' The type string is compared as a number here, so alignments of type 3 and above are
            ' excluded.
            If curAlignmentType >= 3 Then
                alignmentValid = False
            Else


            End If
            ' A name starting with "GR-" is dropped only if it is longer than four characters:
            ' "GR-12" is skipped but "GR-1" is kept.
            If curAlignment.Length > 4 Then
                If Mid(curAlignment, 1, 3) = "GR-" Then
                    alignmentValid = False
                Else


                End If
            Else


            End If

            If alignmentValid Then
                curAlignmentDGV.Rows.Add(curAlignment)
                Dim curRow As DataGridViewRow = curAlignmentDGV.Rows.Item(curAlignmentDGV.RowCount - 1)
                Dim curCombo = DirectCast(curRow.Cells(1), DataGridViewComboBoxCell)
                populateAlignmentTypeCombo(curCombo)
                Dim returnedAlignmentType As String = mlDataCollection.returnAlignmentType(curAlignment, curTemplateDGV)

                If returnedAlignmentType = "" Or returnedAlignmentType = "-" Then
                    curRow.Cells(1).Value = "None of these options"
                    curRow.DefaultCellStyle.BackColor = Color.LightBlue
                Else
                    curRow.Cells(1).Value = returnAlignmentTypeString(returnedAlignmentType)
                    curRow.DefaultCellStyle.BackColor = Color.White
                End If
            Else

            End If
        Next
    End Sub

    ''' <summary>
    ''' Picks an alignment's letter from three sources: its string type, the type chosen in the
    ''' template grid for its template, and the control lists built by init. The checks run in a
    ''' fixed order and the first hit wins: A, B, C (kerb or EB list), D (footpath or FP list), E
    ''' (saw-cut list), J, and otherwise "-". For example, a type "2" alignment whose template is
    ''' set to "Footpath" (G) returns "C" rather than "D" if its upper-cased name is also in the EB
    ''' list.
    ''' </summary>
    Public Shared Function returnAlignmentType(alignmentName As String, curTemplateDGV As DataGridView) As String
        'checks against template data % EB data % FP data
        Dim curAlignmentType As String = CStr(LANTERIXApi.Strings.returnStringType(alignmentName))
        Dim amendedTemplateDesignCode = mlDataCollection.returnTemplateTypeApplied(alignmentName, curTemplateDGV)

        If curAlignmentType = "1" And amendedTemplateDesignCode = "A" Then 'Urban
            Return "A"
        ElseIf curAlignmentType = "1" And amendedTemplateDesignCode = "B" Then 'Rural
            Return "B"
        ElseIf curAlignmentType = "2" And amendedTemplateDesignCode = "C" Then 'Typical kerb control
            Return "C"
        Else
            If alignmentsThatControlEB.Contains(alignmentName.ToUpper) Then
                Return "C"
            Else
            End If
        End If
        If curAlignmentType = "2" And amendedTemplateDesignCode = "G" Then 'Footpath code control
            Return "D"
        Else
            If alignmentsThatControlFP.Contains(alignmentName.ToUpper) Then
                Return "D"
            Else
            End If
        End If

        If alignmentsThatControlSawCut.Contains(alignmentName.ToUpper) Then
            Return "E" 'controls sawcut
        Else
        End If
        If curAlignmentType = "2" And amendedTemplateDesignCode = "D" Then 'half urban
            Return "J"
        Else
        End If

        Return "-"

    End Function

    ''' <summary>
    ''' Only the first template data item is used. DirectCast throws if that item is not a
    ''' BELVETECStringTemplate. The result is "-" when there is no template name or no grid row
    ''' carries it, and the last matching row wins.
    ''' </summary>
    Public Shared Function returnTemplateTypeApplied(alignmentName As String, curTemplateDGV As DataGridView) As String
        '1. find path name
        'find all templates applied to the alignment (in r/c relationship) - note only the first template listed in the factor list is applied in CSD. if there is no template string location in the feature then that signifies that there is no template input specifically for this alignment and as such the alignment will not be used as a core alignment in creation of a new template now. 
        'presumably only one template applied.
        '2. return the code that is applied to that template according to the respective combo sheet.
        Dim dsnDataList As New List(Of IAJEBDesignData)
        Dim curTemplateName As String = ""
        Dim templateType As String = "-"
        dsnDataList.Clear()
        dsnDataList = LANTERIXApi.Strings.returnTemplateData(alignmentName)

        If dsnDataList IsNot Nothing Then
            If dsnDataList.Count > 0 Then
                Dim dsnDataItem As IAJEBDesignData = dsnDataList(0)
                Dim curStringLocation As BELVETECStringTemplate = DirectCast(dsnDataItem, BELVETECStringTemplate)

                curTemplateName = curStringLocation.templateName

            Else

            End If
        Else


        End If

        If curTemplateName <> "" Then
            For Each curTemplateRow As DataGridViewRow In curTemplateDGV.Rows
                If curTemplateName = curTemplateRow.Cells(0).Value Then
                    templateType = mlDataCollection.returnTemplateType(curTemplateRow.Cells(1).Value)
                Else


                End If
            Next

        Else

        End If

        Return templateType

    End Function

    ''' <summary>
    ''' These texts must match returnAlignmentTypeChar and returnAlignmentTypeString exactly, since
    ''' grid values are converted by string equality.
    ''' </summary>
    Public Shared Sub populateAlignmentTypeCombo(curCombo As DataGridViewComboBoxCell)
        'This is a list of alignment types manually compiled by a Senior Engineer. These alignment types are used to train and test the machine learning algorithm.
        curCombo.Items.Add("Urban road string")
        curCombo.Items.Add("Rural road string")
        curCombo.Items.Add("Road edge or kerb control")
        curCombo.Items.Add("Footpath code control or footpath string")
        curCombo.Items.Add("Controls location of sawcut")
        curCombo.Items.Add("Boundary line")
        curCombo.Items.Add("Existing edge of road")
        curCombo.Items.Add("Existing footpath")
        curCombo.Items.Add("Existing road centreline")
        curCombo.Items.Add("Island string")
        curCombo.Items.Add("Driveway (road string)")
        curCombo.Items.Add("None of these options")
    End Sub
    ''' <summary>
    ''' Maps alignment combo text to a letter from A to K, or to "-" for "None of these options";
    ''' any other text returns Nothing. returnAlignmentTypeString does the reverse.
    ''' </summary>
    Public Shared Function returnAlignmentTypeChar(templateTypeString As String) As String
        If templateTypeString = "Urban road string" Then
            returnAlignmentTypeChar = "A"
        Else
            If templateTypeString = "Rural road string" Then
                returnAlignmentTypeChar = "B"
            Else
                If templateTypeString = "Road edge or kerb control" Then
                    returnAlignmentTypeChar = "C"
                Else
                    If templateTypeString = "Footpath code control or footpath string" Then
                        returnAlignmentTypeChar = "D"
                    Else
                        If templateTypeString = "Controls location of sawcut" Then
                            returnAlignmentTypeChar = "E"
                        Else
                            If templateTypeString = "Boundary line" Then
                                returnAlignmentTypeChar = "F"
                            Else
                                If templateTypeString = "Existing edge of road" Then
                                    returnAlignmentTypeChar = "G"
                                Else
                                    If templateTypeString = "Existing footpath" Then
                                        returnAlignmentTypeChar = "H"
                                    Else
                                        If templateTypeString = "Existing road centreline" Then
                                            returnAlignmentTypeChar = "I"
                                        Else
                                            If templateTypeString = "Island string" Then
                                                returnAlignmentTypeChar = "J"
                                            Else
                                                If templateTypeString = "Driveway (road string)" Then
                                                    returnAlignmentTypeChar = "K"
                                                Else
                                                    If templateTypeString = "None of these options" Then 'previously blank ("")
                                                        returnAlignmentTypeChar = "-"
                                                    Else
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Turns a letter from returnAlignmentType back into its combo text so the grid can show it; a
    ''' letter outside A to K and "-" returns Nothing.
    ''' </summary>
    Public Shared Function returnAlignmentTypeString(templateTypeChar As String) As String
        If templateTypeChar = "A" Then
            returnAlignmentTypeString = "Urban road string"
        Else
            If templateTypeChar = "B" Then
                returnAlignmentTypeString = "Rural road string"
            Else
                If templateTypeChar = "C" Then
                    returnAlignmentTypeString = "Road edge or kerb control"
                Else
                    If templateTypeChar = "D" Then
                        returnAlignmentTypeString = "Footpath code control or footpath string"
                    Else
                        If templateTypeChar = "E" Then
                            returnAlignmentTypeString = "Controls location of sawcut"
                        Else
                            If templateTypeChar = "F" Then
                                returnAlignmentTypeString = "Boundary line"
                            Else
                                If templateTypeChar = "G" Then
                                    returnAlignmentTypeString = "Existing edge of road"
                                Else
                                    If templateTypeChar = "H" Then
                                        returnAlignmentTypeString = "Existing footpath"
                                    Else
                                        If templateTypeChar = "I" Then
                                            returnAlignmentTypeString = "Existing road centreline"
                                        Else
                                            If templateTypeChar = "J" Then
                                                returnAlignmentTypeString = "Island string"
                                            Else
                                                If templateTypeChar = "K" Then
                                                    returnAlignmentTypeString = "Driveway (road string)"
                                                Else
                                                    If templateTypeChar = "-" Then
                                                        returnAlignmentTypeString = "None of these options"
                                                    Else
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

End Class
