''' <summary>
''' Holds the settings for one point-cloud import, either from LAS files or from delimited text
''' files with a per-column layout, and moves them between the import form, a settings file and the
''' importer. CreatePCFormatfromForm reads the form into a new instance. SavePointCloud writes that
''' instance, plus the shared BELVETECVisPointCloud state, to PointCloud.xml in the data folder. The
''' shared LoadfromFile reads the same keys back into the form and the shared state. Column layouts
''' are stored as integer codes: returnColType turns combo text into a code, returnColValue turns a
''' code back into text, and FillCol fills each combo with the texts both recognise. Save and load
''' use matching key names, so a key added to one has to be added to the other.
''' </summary>
Friend Class BELVETECPointCloudFormat
    ''' <summary>
    ''' This constructor is for LAS imports. It sets only the LAS list and the simplify values, so
    ''' Cols stays Nothing, FileList stays empty and ColCount stays 0. Saving such an instance
    ''' writes no Col keys and a FileCount of 0.
    ''' </summary>
    Sub New(ByVal _LASFileList As List(Of String), ByVal _simplify As Boolean, ByVal _simplifyRate As Boolean)
        isLAS = True
        LASFileList = _LASFileList
        Simplify = _simplify
        SimplifyRate = _simplifyRate
    End Sub

    ''' <summary>
    ''' This constructor is for delimited-text imports. Cols holds one code per file column, as
    ''' returnColType produces. The display argument is accepted but not kept on the instance.
    ''' </summary>
    Sub New(ByVal _Cols As List(Of Integer), ByVal _FileList As List(Of String), ByVal _Delimited As String,
            ByVal _ErrorContinue As Boolean, ByVal _Display As BELVETECEnums.pointCloudDisplay, ByVal _PointCloudLimit As Integer,
            ByVal _SkipEvery As Integer, ByVal _simplify As Boolean, ByVal _simplifyRate As Boolean)
        isLAS = False
        Cols = _Cols
        FileList = _FileList
        Delimited = _Delimited
        ErrorContinue = _ErrorContinue
        PointCloudLimit = _PointCloudLimit
        SkipEvery = _SkipEvery
        Simplify = _simplify
        SimplifyRate = _simplifyRate
        ' _s turns on at the first column coded 8 (blank) and stays on, so ColCount counts only
        ' the columns before it. Example: codes 2,3,4,5,6,7,8,8,8,8 give 6, and codes 2,8,3 give
        ' 1, because the 3 after the blank is not counted. Skip (9) and unknown (0) columns before
        ' the first blank are counted.
        Dim _s As Boolean = False
        For Each _v As Integer In Cols
            If _v = 8 Then
                _s = True
            End If
            If Not _s Then
                ColCount += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Is this a LAS file
    ''' </summary>
    Public isLAS As Boolean = True

    ''' <summary>
    ''' Column codes in file-column order are 2 to 7 for X, Y, Z, R, G and B, 8 for an unused
    ''' column, 9 for Skip and 0 for any other text. Only the delimited-text constructor sets this
    ''' list.
    ''' </summary>
    Public Cols As List(Of Integer)

    ''' <summary>
    ''' File list
    ''' </summary>
    Public FileList As New List(Of String)

    ''' <summary>
    ''' LAS to open
    ''' </summary>
    Public LASFileList As New List(Of String)


    ''' <summary>
    ''' Simplify
    ''' </summary>
    Public Simplify As Boolean = False


    ''' <summary>
    ''' Simplification 
    ''' </summary>
    Public SimplifyRate As Double = 50

    ''' <summary>
    ''' Delimited
    ''' </summary>
    Public Delimited As String

    ''' <summary>
    ''' Error Continue
    ''' </summary>
    Public ErrorContinue As Boolean

    ''' <summary>
    ''' Point Cloud Limit
    ''' </summary>
    Public PointCloudLimit As Integer

    ''' <summary>
    ''' Skip Filter
    ''' </summary>
    Public SkipEvery As Integer

    ''' <summary>
    ''' Dimensional Column Count
    ''' </summary>
    Public ColCount As Integer

    ''' <summary>
    ''' The item order does not follow the numeric codes (X is item 3 but code 2), so codes always
    ''' go through the text and never through the item index.
    ''' </summary>
    Public Shared Sub FillCol(ByRef Col As System.Windows.Forms.ComboBox)
        Col.Items.Clear()
        Col.Items.Add(" ")
        Col.Items.Add("Skip")
        Col.Items.Add("PN")
        Col.Items.Add("X")
        Col.Items.Add("Y")
        Col.Items.Add("Z")
        Col.Items.Add("R")
        Col.Items.Add("G")
        Col.Items.Add("B")
    End Sub

    ''' <summary>
    ''' This turns a saved code back into combo text. The comparisons are numeric, so aValue has to
    ''' hold a number. Any code without a match, such as 0 or 9, gives Skip. Example: "4" gives Z
    ''' and "8" gives a single space.
    ''' </summary>
    Shared Function returnColValue(ByVal aValue As String) As String
        Dim zret As String = "Skip"
        If aValue = 2 Then
            zret = "X"
        End If
        If aValue = 3 Then
            zret = "Y"
        End If
        If aValue = 4 Then
            zret = "Z"
        End If
        If aValue = 5 Then
            zret = "R"
        End If
        If aValue = 6 Then
            zret = "G"
        End If
        If aValue = 7 Then
            zret = "B"
        End If
        If aValue = 8 Then
            zret = " "
        End If
        Return zret
    End Function

    ''' <summary>
    ''' This is the inverse of returnColValue, using exact text matches. Any other text, including
    ''' PN and an empty combo, gives 0. Round trip: PN saves as 0, loads back as Skip, and is stored
    ''' as 9 on the next save.
    ''' </summary>
    Shared Function returnColType(ByVal aValue As String) As Integer
        Dim zret As Integer = 0
        If aValue = "X" Then
            zret = 2
        End If
        If aValue = "Y" Then
            zret = 3
        End If
        If aValue = "Z" Then
            zret = 4
        End If
        If aValue = "R" Then
            zret = 5
        End If
        If aValue = "G" Then
            zret = 6
        End If
        If aValue = "B" Then
            zret = 7
        End If
        If aValue = " " Then
            zret = 8
        End If
        If aValue = "Skip" Then
            zret = 9
        End If
        Return zret
    End Function

    Sub SavePointCloud()
        ' Writes go to the same fixed file that LoadfromFile reads.
        Dim zfile As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "PointCloud.xml"
        Try
            ' Each group has its own Try, so a failure in one does not stop the others. Cols needs
            ' ten entries. With fewer, or with Cols Nothing as on a LAS instance, only the Col
            ' keys before the first missing index are written.
            Try
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col1", Me.Cols(0))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col2", Me.Cols(1))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col3", Me.Cols(2))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col4", Me.Cols(3))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col5", Me.Cols(4))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col6", Me.Cols(5))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col7", Me.Cols(6))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col8", Me.Cols(7))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col9", Me.Cols(8))
                XMLHelper.Write_XML_Value(zfile, "/Settings", "Col10", Me.Cols(9))
            Catch ex As Exception

            End Try

            Try
                ' The count is written before the File0, File1 and later keys, because
                ' LoadfromFile reads the count first and then that many indexed keys. Example: two
                ' files give FileCount 2, File0 and File1.
                XMLHelper.Write_XML_Value(zfile, "/Settings", "FileCount", Me.FileList.Count)
                For I As Integer = 0 To Me.FileList.Count - 1
                    XMLHelper.Write_XML_Value(zfile, "/Settings", "File" & I, Me.FileList(I))
                Next
            Catch ex As Exception

            End Try

            Try
                ' The LAS list uses the same count-then-items scheme. A delimited-text instance
                ' has an empty LAS list and writes FileLASCount 0, so loading its settings empties
                ' the LAS list box.
                XMLHelper.Write_XML_Value(zfile, "/Settings", "FileLASCount", Me.LASFileList.Count)
                For I As Integer = 0 To Me.LASFileList.Count - 1
                    XMLHelper.Write_XML_Value(zfile, "/Settings", "FileLAS" & I, LASFileList(I))
                Next
            Catch ex As Exception

            End Try


            ' From here on every write shares the outer Try, so the first write that throws ends
            ' the save and no key after it is written by this call.
            XMLHelper.Write_XML_Value(zfile, "/Settings", "isLAS", Me.isLAS)

            ' Display, simplify and the later shift and drape values come from the shared
            ' BELVETECVisPointCloud state, not from this instance's Simplify or SimplifyRate.
            XMLHelper.Write_XML_Value(zfile, "/Settings", "colourPointCloud", CInt(modelViewerSuite.BELVETECVisPointCloud.display))
            XMLHelper.Write_XML_Value(zfile, "/Settings", "simplify", modelViewerSuite.BELVETECVisPointCloud.simplify)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "simplifyRate", modelViewerSuite.BELVETECVisPointCloud.simplifyRate)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "groundSurfaceName", modelViewerSuite.BELVETECVisPointCloud.groundSurfaceName)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "xShift", modelViewerSuite.BELVETECVisPointCloud.xShift)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "yShift", modelViewerSuite.BELVETECVisPointCloud.yShift)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "zShift", modelViewerSuite.BELVETECVisPointCloud.zShift)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "surfaceFilter", modelViewerSuite.BELVETECVisPointCloud.surfaceFilter)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "surfaceFilterName", modelViewerSuite.BELVETECVisPointCloud.surfaceFilterName)
            ' The ground filter values too, which LoadfromFile reads before it turns to the text tab.
            XMLHelper.Write_XML_Value(zfile, "/Settings", "ClothIterations", modelViewerSuite.BELVETECVisPointCloud.iterations)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "ClothResolution", modelViewerSuite.BELVETECVisPointCloud.clothResolution)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "ApplyFilter", modelViewerSuite.BELVETECVisPointCloud.extractGroundData)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "FilterType", CInt(modelViewerSuite.BELVETECVisPointCloud.groundFilterType))
            ' The delimiter, error-handling, limit and skip settings come from this instance
            ' rather than the shared state. LoadfromFile reads them early, before it touches the
            ' form.
            XMLHelper.Write_XML_Value(zfile, "/Settings", "Delimited", Me.Delimited)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "ErrorContinue", Me.ErrorContinue)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "PointCloudLimit", Me.PointCloudLimit)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "SkipEvery", Me.SkipEvery)
            ' If drapeImage is Nothing, this member access throws and the save ends here.
            ' LoadfromFile reads these drape keys last, in their own Try.
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.Path", BELVETECVisPointCloud.drapeImage.Path)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.Rotation", BELVETECVisPointCloud.drapeImage.Rotation)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.Height", BELVETECVisPointCloud.drapeImage.Height)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.Width", BELVETECVisPointCloud.drapeImage.Width)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.X", BELVETECVisPointCloud.drapeImage.X)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.Y", BELVETECVisPointCloud.drapeImage.Y)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.ColorA", BELVETECVisPointCloud.drapeImage.ColorA)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.ColorB", BELVETECVisPointCloud.drapeImage.ColorB)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.ColorG", BELVETECVisPointCloud.drapeImage.ColorG)
            XMLHelper.Write_XML_Value(zfile, "/Settings", "drapeImage.ColorR", BELVETECVisPointCloud.drapeImage.ColorR)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the import form and the shared BELVETECVisPointCloud state from PointCloud.xml. If the
    ''' file is missing, the form and state are left as they are.
    ''' </summary>
    Shared Sub LoadfromFile(ByRef myData As AJEBfrmVisToggleDisplay)
        Dim PCDisplay As BELVETECEnums.pointCloudDisplay
        Try
            Dim zfile As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "PointCloud.xml"
            If IO.File.Exists(zfile) Then
                Dim ZCol As New List(Of Integer)
                Dim FileList As New List(Of String)
                ' Each Col value is converted to Integer as it is added. A missing or non-numeric
                ' value throws, and the outer Catch ends the load before any control has been
                ' changed.
                Dim zs As String = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col1")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col2")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col3")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col4")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col5")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col6")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col7")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col8")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col9")
                ZCol.Add(zs)
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "Col10")
                ZCol.Add(zs)

                'filepath counts first
                zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "FileCount")
                ' FileCount sets how many File keys are read, and a count of 0 reads none.
                Dim FileCount As Integer = zs
                For J As Integer = 0 To FileCount - 1
                    zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "File" & J)
                    FileList.Add(zs)
                Next

                ' These four are also read before the form is touched, so a bad value here stops
                ' the load with the form unchanged.
                Dim Delimited As String = XMLHelper.Read_XML_Value(zfile, "/Settings", "Delimited")
                Dim ErrorContinue As Boolean = XMLHelper.Read_XML_Value(zfile, "/Settings", "ErrorContinue")
                Dim PointCloudLimit As Integer = XMLHelper.Read_XML_Value(zfile, "/Settings", "PointCloudLimit")
                Dim SkipEvery As Integer = XMLHelper.Read_XML_Value(zfile, "/Settings", "SkipEvery")

                'now we work form to populate the gui
                myData.cboCol1.Text = returnColValue(ZCol.Item(0))
                myData.cboCol2.Text = returnColValue(ZCol.Item(1))
                myData.cboCol3.Text = returnColValue(ZCol.Item(2))
                myData.cboCol4.Text = returnColValue(ZCol.Item(3))
                myData.cboCol5.Text = returnColValue(ZCol.Item(4))
                myData.cboCol6.Text = returnColValue(ZCol.Item(5))
                myData.cboCol7.Text = returnColValue(ZCol.Item(6))
                myData.cboCol8.Text = returnColValue(ZCol.Item(7))
                myData.cboCol9.Text = returnColValue(ZCol.Item(8))
                myData.cboCol10.Text = returnColValue(ZCol.Item(9))
                ' The list is cleared first, so loading replaces the listed files instead of
                ' adding to them.
                myData.lstPCDataSource.Items.Clear()
                For I As Integer = 0 To FileList.Count - 1
                    myData.lstPCDataSource.Items.Add(FileList.Item(I))
                Next
                ' Only an exact comma selects the comma option; a space or any other saved
                ' delimiter selects space. This matches the two values CreatePCFormatfromForm can
                ' produce.
                If Delimited = "," Then
                    myData.rdoPCComma.Checked = True
                    myData.rdoPCSpace.Checked = False
                Else
                    myData.rdoPCComma.Checked = False
                    myData.rdoPCSpace.Checked = True
                End If
                ' PCDisplay still holds the enum's default zero value here. The colourPointCloud
                ' read below replaces the shared display when it succeeds.
                modelViewerSuite.BELVETECVisPointCloud.display = PCDisplay
                ' The numbers go back as text, and CreatePCFormatfromForm parses them again with
                ' CInt.
                myData.txtPCLimit.Text = PointCloudLimit
                myData.txtPCSkipFilter.Text = SkipEvery

                'las
                Dim FileLASCount As Integer = XMLHelper.Read_XML_Value(zfile, "/Settings", "FileLASCount")
                FileList.Clear()
                For J As Integer = 0 To FileLASCount - 1
                    zs = XMLHelper.Read_XML_Value(zfile, "/Settings", "FileLAS" & J)
                    FileList.Add(zs)
                Next
                myData.lstLASFiles.Items.Clear()
                For I As Integer = 0 To FileList.Count - 1
                    myData.lstLASFiles.Items.Add(FileList(I))
                Next

                ' The shared viewer state is read in a nested Try. If any read in it fails, the
                ' Catch below sets the listed defaults. Fields not named in that Catch, such as
                ' the cloth values, keep whatever was read before the failure.
                Try
                    'temporary and to be later removed
                    modelViewerSuite.BELVETECVisPointCloud.display = CInt(XMLHelper.Read_XML_Value(zfile, "/Settings", "colourPointCloud"))
                    modelViewerSuite.BELVETECVisPointCloud.simplify = XMLHelper.Read_XML_Value(zfile, "/Settings", "simplify")
                    modelViewerSuite.BELVETECVisPointCloud.simplifyRate = XMLHelper.Read_XML_Value(zfile, "/Settings", "simplifyRate")
                    modelViewerSuite.BELVETECVisPointCloud.groundSurfaceName = XMLHelper.Read_XML_Value(zfile, "/Settings", "groundSurfaceName")
                    modelViewerSuite.BELVETECVisPointCloud.xShift = XMLHelper.Read_XML_Value(zfile, "/Settings", "xShift")
                    modelViewerSuite.BELVETECVisPointCloud.yShift = XMLHelper.Read_XML_Value(zfile, "/Settings", "yShift")
                    modelViewerSuite.BELVETECVisPointCloud.zShift = XMLHelper.Read_XML_Value(zfile, "/Settings", "zShift")
                    modelViewerSuite.BELVETECVisPointCloud.surfaceFilter = XMLHelper.Read_XML_Value(zfile, "/Settings", "surfaceFilter")
                    modelViewerSuite.BELVETECVisPointCloud.surfaceFilterName = XMLHelper.Read_XML_Value(zfile, "/Settings", "surfaceFilterName")
                    'get the filter params for extracting ground points
                    modelViewerSuite.BELVETECVisPointCloud.iterations = XMLHelper.Read_XML_Value(zfile, "/Settings", "ClothIterations")
                    modelViewerSuite.BELVETECVisPointCloud.clothResolution = XMLHelper.Read_XML_Value(zfile, "/Settings", "ClothResolution")
                    modelViewerSuite.BELVETECVisPointCloud.extractGroundData = XMLHelper.Read_XML_Value(zfile, "/Settings", "ApplyFilter")
                    ' groundFilterType is stored as an integer and converted back with CInt, in
                    ' the same way as display.
                    modelViewerSuite.BELVETECVisPointCloud.groundFilterType = CInt(XMLHelper.Read_XML_Value(zfile, "/Settings", "FilterType"))
                    Try
                        ' A true or unreadable isLAS leaves the selected tab as it is. Only false
                        ' switches to the second tab, which CreatePCFormatfromForm treats as
                        ' delimited text unless its caption is LAS File.
                        Dim IsLAS As Boolean = XMLHelper.Read_XML_Value(zfile, "/Settings", "isLAS")
                        If Not IsLAS Then
                            myData.tabPointCloud.SelectedIndex = 1
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        'keep added drape info at end as trusted install conflicts with newer file type effecting this file
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage = New CADImage
                        ' A fresh CADImage replaces the old one before these reads. If a read
                        ' fails, the fields before it hold loaded values and the rest keep what a
                        ' new CADImage holds.
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.Path = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.Path")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.Rotation = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.Rotation")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.Height = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.Height")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.Width = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.Width")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.X = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.X")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.Y = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.Y")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.ColorA = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.ColorA")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.ColorB = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.ColorB")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.ColorG = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.ColorG")
                        modelViewerSuite.BELVETECVisPointCloud.drapeImage.ColorR = XMLHelper.Read_XML_Value(zfile, "/Settings", "drapeImage.ColorR")
                    Catch ex As Exception

                    End Try


                Catch ex As Exception
                    'its not our file
                    modelViewerSuite.BELVETECVisPointCloud.drapeImage = New CADImage
                    ' These defaults apply only when a shared-state read above throws. The column,
                    ' file, delimiter and LAS settings already shown on the form are kept.
                    modelViewerSuite.BELVETECVisPointCloud.surfaceFilter = False
                    modelViewerSuite.BELVETECVisPointCloud.surfaceFilterName = ""
                    modelViewerSuite.BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.colour
                    modelViewerSuite.BELVETECVisPointCloud.simplify = False
                    ' The fallback rate here is 2, which differs from the instance field's default
                    ' of 50.
                    modelViewerSuite.BELVETECVisPointCloud.simplifyRate = 2
                    modelViewerSuite.BELVETECVisPointCloud.createGroundSurface = False
                    modelViewerSuite.BELVETECVisPointCloud.groundSurfaceName = "GroundDTM"
                    modelViewerSuite.BELVETECVisPointCloud.xShift = 0
                    modelViewerSuite.BELVETECVisPointCloud.yShift = 0
                    modelViewerSuite.BELVETECVisPointCloud.zShift = 0
                End Try
            Else
                'defaults to las is file not found
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a format from the form's current state. Any conversion error makes it return Nothing,
    ''' so callers have to check the result before using it.
    ''' </summary>
    Public Shared Function CreatePCFormatfromForm(myData As AJEBfrmVisToggleDisplay) As BELVETECPointCloudFormat
        Dim Cols As New List(Of Integer)
        Dim FileList As New List(Of String)
        Try
            'columns
            Cols.Add(returnColType(myData.cboCol1.Text))
            Cols.Add(returnColType(myData.cboCol2.Text))
            Cols.Add(returnColType(myData.cboCol3.Text))
            Cols.Add(returnColType(myData.cboCol4.Text))
            Cols.Add(returnColType(myData.cboCol5.Text))
            Cols.Add(returnColType(myData.cboCol6.Text))
            Cols.Add(returnColType(myData.cboCol7.Text))
            Cols.Add(returnColType(myData.cboCol8.Text))
            Cols.Add(returnColType(myData.cboCol9.Text))
            Cols.Add(returnColType(myData.cboCol10.Text))

            ' The tab is chosen by its caption text. If that caption were changed, every import
            ' would take the delimited-text path and read lstPCDataSource.
            If myData.tabPointCloud.SelectedTab.Text = "LAS File" Then
                'LAS 
                For Each S As String In myData.lstLASFiles.Items
                    FileList.Add(S)
                Next
            Else

                For Each S As String In myData.lstPCDataSource.Items
                    FileList.Add(S)
                Next

            End If

            Dim Delimited As String
            ' Only two delimiters can result: comma when that option is checked, and space
            ' otherwise.
            If myData.rdoPCComma.Checked = True Then
                Delimited = ","
            Else

                Delimited = " "
            End If
            Dim ErrorContinue As Boolean
            If myData.rdoPCErrorContinue.Checked = True Then
                ErrorContinue = True
            Else
                ErrorContinue = False
            End If
            ' CInt throws on empty or non-numeric text, which lands in the Catch and gives Nothing
            ' even when the LAS tab is selected. CInt rounds to the nearest even number on a half,
            ' so 10.5 becomes 10 and 11.5 becomes 12.
            Dim PointCloudLimit As Integer = CInt(myData.txtPCLimit.Text)
            Dim SKipFilter As Integer = CInt(myData.txtPCSkipFilter.Text)
            Dim tmp As BELVETECPointCloudFormat = Nothing
            If myData.tabPointCloud.SelectedTab.Text = "LAS File" Then
                ' The simplify values come from the shared BELVETECVisPointCloud state, not from
                ' any control on this form.
                tmp = New BELVETECPointCloudFormat(FileList, BELVETECVisPointCloud.simplify, BELVETECVisPointCloud.simplifyRate)
            Else
                ' The shared display value is passed in here, but the constructor does not store
                ' it.
                tmp = New BELVETECPointCloudFormat(Cols, FileList, Delimited, ErrorContinue, BELVETECVisPointCloud.display,
                                               PointCloudLimit, SKipFilter, BELVETECVisPointCloud.simplify, BELVETECVisPointCloud.simplifyRate)
            End If
            Return tmp
        Catch ex As Exception

        End Try
        ' This line is reached only when the Try above threw.
        Return Nothing
    End Function
End Class
