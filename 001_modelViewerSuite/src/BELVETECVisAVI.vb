' Records camera fly-through videos of a 3D viewport as sequences of still captures. Keyframes are
' held as grid rows, each with a name, a hold count, a camera location, a target point and a
' sight-distance pair. They are saved and loaded either as a line-per-value .vid file or as
' indexed XML keys. CalculatePathPoints expands each pair of neighbouring rows into PathPoint
' samples. TakeSnapShot or TakeScreenshot then saves one bitmap per frame into ScreenshotList, and
' CreateAVI joins those bitmaps into an uncompressed AVI before deleting them. All state lives in
' Shared fields, so captures must come before CreateAVI, and DrawTarget must come before
' updateTarget or RemoveTarget.
Imports SharpAvi.Codecs
Imports SharpAvi.Output
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Common
Imports ardLibraries

''' <summary>
''' Every member is Shared, so a process holds exactly one set of recording settings, one frame list
''' and one target marker.
''' </summary>
Public Class BELVETECVisAVI

    'used to check whether the mesh has been created before
    Public Shared TargetCreated As Boolean = False

    ''' <summary>
    ''' When set, each normal capture stamps WaterMarkFile onto the image 5 pixels in from the
    ''' bottom-right corner; planar sight checks are never stamped.
    ''' </summary>
    Public Shared AddWaterMark As Boolean = False
    Public Shared WaterMarkFile As String = ""
    ''' <summary>
    ''' Opacity percent passed to FadeBitmap; LoadSettings replaces 0 with 70, and FadeBitmap caps
    ''' values above 100.
    ''' </summary>
    Public Shared WaterMarkTransparency As Integer
    ''' <summary>
    ''' Folder that receives the per-frame bitmaps; TakeSnapShot creates it when missing,
    ''' TakeScreenshot does not.
    ''' </summary>
    Public Shared TempImageLocation As String = "D:\Temp"
    ''' <summary>
    ''' Output folder for the AVI; while it is empty, CreateAVI only shows a message and writes
    ''' nothing.
    ''' </summary>
    Public Shared SaveLocation As String = ""

    ''' <summary>
    ''' Frames per second stored in the AVI; each saved capture is one frame, so 90 captures at 30
    ''' give three seconds of video.
    ''' </summary>
    Public Shared FrameRate As Double = 30
    Public Shared Quality As Double = 100

    ''' <summary>
    ''' Camera/target samples built by CalculatePathPoints, which clears the list before refilling
    ''' it.
    ''' </summary>
    Public Shared VideoPoints As New List(Of PathPoint)

    ''' <summary>
    ''' Base file name of the AVI, which CreateAVI joins to SaveLocation with a backslash and
    ''' ".avi".
    ''' </summary>
    Public Shared Name As String

    'Temperorily used within editing / creation of videos. Updated and populated when the user presses ok / save.
    Public Shared ScreenshotList As New List(Of String)
    Public Shared DriveRecord As Boolean = False
    ''' <summary>
    ''' CalculatePathPoints resets this to 0 each time it rebuilds VideoPoints.
    ''' </summary>
    Public Shared CurrentIndex As Integer
    ''' <summary>
    ''' Centre the target sphere was last moved to; updateTarget moves the sphere by the difference
    ''' from this point, so the three values must match where the sphere really is.
    ''' </summary>
    Public Shared PreviousX As Double
    Public Shared PreviousY As Double
    Public Shared PreviousZ As Double

    Public Shared lastVector As Vector3D

    Public Shared updatingFrame As Boolean = False

    Public Shared targetVertices As New List(Of devDept.Geometry.Point3D)

    ''' <summary>
    ''' Direction vector last passed to SetView by setCameraLocation.
    ''' </summary>
    Public Shared currentDirection As New devDept.Geometry.Vector3D

    ''' <summary>
    ''' Re-entry guard for TakeSnapShot: a call made while a capture is in progress returns without
    ''' doing anything.
    ''' </summary>
    Public Shared takingScreenShot As Boolean = False
    ''' <summary>
    ''' When set, captures copy the viewport's pixels from the screen through getBitmap instead of
    ''' rendering it offscreen at 1920x1080.
    ''' </summary>
    Public Shared safeMode As Boolean = False
    ''' <summary>
    ''' Milliseconds TakeScreenshot sleeps after each offscreen render, in both the animating and
    ''' the still branch.
    ''' </summary>
    Public Shared frameCaptureInterval As Integer = 2000

    ''' <summary>
    ''' Returns the bitmap's raw pixel bytes in its own pixel format, row by row, including any
    ''' padding at the end of each row, for CreateAVI to pass to the video stream.
    ''' </summary>
    Public Shared Function GetRGBValues(ByVal bmp As Bitmap) As Byte()

        Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
        Dim bmpData As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadOnly, bmp.PixelFormat)
        Dim ptr As IntPtr = bmpData.Scan0
        ' Stride is the byte length of one row; for example, a 1920x1080 image at 32 bits per
        ' pixel has a stride of 7680, which gives 8,294,400 bytes.
        Dim bytes As Integer = bmpData.Stride * bmp.Height
        Dim rgbValues(bytes - 1) As Byte

        ' The bits are unlocked only after the copy, so the pointer stays valid while Marshal.Copy
        ' reads from it.
        Marshal.Copy(ptr, rgbValues, 0, bytes)
        bmp.UnlockBits(bmpData)

        Return rgbValues

    End Function

    ''' <summary>
    ''' Reads the recording settings from VideoSettings.xml in the common folder into the Shared
    ''' fields and mirrors them onto the record form. Read values are converted implicitly, so a
    ''' non-numeric FrameRate or Quality throws, and the outer Catch then leaves that field and
    ''' every later field and label unchanged.
    ''' </summary>
    Public Shared Sub LoadSettings(ByRef MyData As AJEBfrmVisRecord)

        Dim myFile As String = ardLibraries.modPublics.zdat.filePaths.commonFolder + "Visualisation\VideoSettings.xml"

        Try
            TempImageLocation = XMLHelper.Read_XML_Value(myFile, "/Settings", "TempImageLocation")
            SaveLocation = XMLHelper.Read_XML_Value(myFile, "/Settings", "SaveLocation")
            FrameRate = XMLHelper.Read_XML_Value(myFile, "/Settings", "FrameRate")
            Quality = XMLHelper.Read_XML_Value(myFile, "/Settings", "Quality")

            MyData.lblSaveFolder.Text = SaveLocation
            MyData.lblTempFolder.Text = TempImageLocation
            MyData.txtFrameRate.Text = FrameRate
            MyData.Quality.Value = Quality

            ' The watermark keys get their own Try, so a settings file without them still loads
            ' the folders, the frame rate and the quality.
            Try
                AddWaterMark = XMLHelper.Read_XML_Value(myFile, "/Settings", "AddWaterMark")
                WaterMarkFile = XMLHelper.Read_XML_Value(myFile, "/Settings", "WaterMarkFile")
                If AddWaterMark Then
                    MyData.chkWatermark.Checked = True
                Else
                    MyData.chkWatermark.Checked = False
                End If

                MyData.lblWaterMarkFileName.Text = WaterMarkFile

                ' A missing transparency key keeps the field's current value rather than aborting
                ' the watermark settings.
                Try
                    WaterMarkTransparency = XMLHelper.Read_XML_Value(myFile, "/Settings", "WaterMarkTransparency")
                Catch ex As Exception

                End Try

                ' Zero stands for "not set" here and becomes 70 percent opacity, so an explicit 0
                ' in the file cannot be kept.
                If WaterMarkTransparency = 0 Then WaterMarkTransparency = 70
                MyData.txtTransparency.Text = WaterMarkTransparency

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes all seven Shared settings back under /Settings in the same file that LoadSettings
    ''' reads; any write error is swallowed, so a failed save gives no sign.
    ''' </summary>
    Public Shared Sub SaveSettings()

        Dim myFile As String = ardLibraries.modPublics.zdat.filePaths.commonFolder + "Visualisation\VideoSettings.xml"

        Try
            XMLHelper.Write_XML_Value(myFile, "/Settings", "TempImageLocation", TempImageLocation)
            XMLHelper.Write_XML_Value(myFile, "/Settings", "SaveLocation", SaveLocation)
            XMLHelper.Write_XML_Value(myFile, "/Settings", "FrameRate", FrameRate)
            XMLHelper.Write_XML_Value(myFile, "/Settings", "Quality", Quality)
            XMLHelper.Write_XML_Value(myFile, "/Settings", "AddWaterMark", AddWaterMark)
            XMLHelper.Write_XML_Value(myFile, "/Settings", "WaterMarkFile", WaterMarkFile)
            XMLHelper.Write_XML_Value(myFile, "/Settings", "WaterMarkTransparency", WaterMarkTransparency)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Deletes exactly one stored form of the named video: the XML file when it exists, otherwise
    ''' the .vid file, so a name stored in both forms needs two calls to remove both.
    ''' </summary>
    Public Shared Sub DeleteVideo(ByVal VideoName As String)

        Dim FilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "Videos\"
        Dim myXMLFile As String = FilePath & VideoName & ".xml"
        Dim myFile As String = FilePath & VideoName & ".vid"

        If File.Exists(myXMLFile) Then
            File.Delete(myXMLFile)
        Else
            File.Delete(myFile)
        End If

    End Sub

    ''' <summary>
    ''' Fills the create-video grid from the indexed XML form of a video, one row per frame. Cells 0
    ''' to 9 hold the name, the hold count, the location X/Y/Z, the target X/Y/Z, the sight-distance
    ''' flag and the target height. It then deletes the XML file, so afterwards the video exists
    ''' only in whatever form is saved next.
    ''' </summary>
    Public Shared Sub LoadVideoXML(VideoName As String, ByRef MyData As AJEBfrmVisCreateVideo)

        Dim FilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "Videos\"
        Dim myFile As String = FilePath & VideoName & ".xml"

        Try

            If VideoName = "" Then
            Else

                MyData.dgvSnapshots.Rows.Clear()

                ' FrameCount holds the last index rather than the count; the savers write Count -
                ' 1, so "0 To FrameCount" reads every saved frame, and -1 reads none.
                Dim FrameCount As Integer = XMLHelper.Read_XML_Value(myFile, "/Video", "FrameCount")
                Dim i As Integer

                MyData.txtInterval.Text = XMLHelper.Read_XML_Value(myFile, "/Video", "FrameInterval")

                For i = 0 To FrameCount

                    Dim FrameName As String = XMLHelper.Read_XML_Value(myFile, "/Video", "Name" & i)
                    Dim Pause As String = XMLHelper.Read_XML_Value(myFile, "/Video", "Pause" & i)
                    Dim LX As String = XMLHelper.Read_XML_Value(myFile, "/Video", "LX" & i)
                    Dim LY As String = XMLHelper.Read_XML_Value(myFile, "/Video", "LY" & i)
                    Dim LZ As String = XMLHelper.Read_XML_Value(myFile, "/Video", "LZ" & i)
                    Dim TX As String = XMLHelper.Read_XML_Value(myFile, "/Video", "TX" & i)
                    Dim TY As String = XMLHelper.Read_XML_Value(myFile, "/Video", "TY" & i)
                    Dim TZ As String = XMLHelper.Read_XML_Value(myFile, "/Video", "TZ" & i)

                    ' A placeholder row is added first and then filled cell by cell through
                    ' RowCount - 1, so the grid must have at least ten columns in this order.
                    MyData.dgvSnapshots.Rows.Add("Unamed")

                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(0).Value = FrameName
                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(1).Value = Pause
                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(2).Value = LX
                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(3).Value = LY
                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(4).Value = LZ
                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(5).Value = TX
                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(6).Value = TY
                    MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(7).Value = TZ


                    ' The sight-distance pair sits in its own Try, so files saved without these
                    ' keys still load their first eight cells.
                    Try
                        Dim isSightDistance As Boolean = XMLHelper.Read_XML_Value(myFile, "/Video", "isSightDistance" & i)
                        Dim targetHeight As Double = XMLHelper.Read_XML_Value(myFile, "/Video", "TargetHeight" & i)

                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(8).Value = isSightDistance
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(9).Value = targetHeight

                    Catch ex As Exception

                    End Try

                Next

                ' Each checkbox is read in its own Try; a missing key leaves that checkbox as it
                ' was.
                Try
                    MyData.chkDisplayName.Checked = XMLHelper.Read_XML_Value(myFile, "/Video", "DisplayName")
                Catch ex As Exception

                End Try

                Try
                    MyData.chkDrawTarget.Checked = XMLHelper.Read_XML_Value(myFile, "/Video", "DisplayTarget")
                Catch ex As Exception

                End Try

            End If

            ' The XML file is removed even when the name is empty, in which case the target is a
            ' file called only ".xml".
            Try
                File.Delete(myFile)
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

    End Sub

    Public Shared Sub LoadVideo(VideoName As String, ByRef MyData As AJEBfrmVisCreateVideo)

        Dim FilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "Videos\"
        Dim myFile As String = FilePath & VideoName & ".vid"
        ' The reader is opened outside the Try, so a missing file raises its exception to the
        ' caller instead of being swallowed.
        Dim reader As New StreamReader(myFile)

        Try

            If VideoName = "" Then
            Else

                MyData.dgvSnapshots.Rows.Clear()

                Dim FrameCount As Integer = reader.ReadLine
                Dim i As Integer

                MyData.txtInterval.Text = reader.ReadLine

                For i = 0 To FrameCount
                    ' A frame that fails part-way is skipped, but the lines it already consumed
                    ' stay consumed, so later frames read from wherever the reader stopped.
                    Try
                        Dim FrameName As String = reader.ReadLine
                        Dim Pause As String = reader.ReadLine
                        Dim LX As String = reader.ReadLine
                        Dim LY As String = reader.ReadLine
                        Dim LZ As String = reader.ReadLine
                        Dim TX As String = reader.ReadLine
                        Dim TY As String = reader.ReadLine
                        Dim TZ As String = reader.ReadLine

                        MyData.dgvSnapshots.Rows.Add("Unamed")

                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(0).Value = FrameName
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(1).Value = Pause
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(2).Value = LX
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(3).Value = LY
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(4).Value = LZ
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(5).Value = TX
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(6).Value = TY
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(7).Value = TZ

                        Dim isSightDistance As String = reader.ReadLine
                        Dim targetHeight As String = reader.ReadLine

                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(8).Value = isSightDistance
                        MyData.dgvSnapshots.Rows(MyData.dgvSnapshots.RowCount - 1).Cells(9).Value = targetHeight

                    Catch ex As Exception

                    End Try


                Next

                ' Both flags share one Try, so if DisplayName fails to convert, DrawTarget is not
                ' read.
                Try
                    MyData.chkDisplayName.Checked = reader.ReadLine
                    MyData.chkDrawTarget.Checked = reader.ReadLine
                Catch ex As Exception

                End Try

                reader.Close()

            End If

        Catch ex As Exception
            reader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes snapshot objects in the .vid layout that LoadVideo reads: the last index, the
    ''' interval, then ten lines per snapshot in the same field order as the grid cells.
    ''' </summary>
    Public Shared Sub SaveVideo(ByVal Name As String, ByVal Interval As Integer, ByVal MyData As List(Of BELVETECVidSnapshot))

        Dim FilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "Videos\"
        Dim Count As Integer
        Dim myName As String = Name
        ' An existing file of the same name is overwritten, because StreamWriter opened on a path
        ' truncates it.
        Dim myFile As String = FilePath & myName & ".vid"

        If myName = "" Then Exit Sub

        Try
            If Directory.Exists(FilePath) Then
            Else
                Directory.CreateDirectory(FilePath)
            End If
        Catch ex As Exception

        End Try

        Dim writer As New StreamWriter(myFile)

        Try

            writer.WriteLine(MyData.Count - 1)
            writer.WriteLine(Interval)

            Count = 0
            For Each myRow As BELVETECVidSnapshot In MyData
                writer.WriteLine(myRow.Name)
                writer.WriteLine(myRow.Pause)
                writer.WriteLine(myRow.LocationX)
                writer.WriteLine(myRow.LocationY)
                writer.WriteLine(myRow.LocationZ)
                writer.WriteLine(myRow.TargetX)
                writer.WriteLine(myRow.TargetY)
                writer.WriteLine(myRow.TargetZ)
                writer.WriteLine(myRow.isSightDistance)
                writer.WriteLine(myRow.TargetHeight)

                Count = Count + 1
            Next
        Catch ex As Exception
            debugPrintException(ex)
            writer.Close()
        End Try

        ' Only one trailing flag line is written, which LoadVideo reads as DisplayName; no
        ' DrawTarget line follows.
        writer.WriteLine("True")

        writer.Close()

    End Sub

    ''' <summary>
    ''' Writes snapshot objects as indexed XML keys under /Video, such as Name0, LX0 and
    ''' TargetHeight0, with FrameCount set to the last index, matching what LoadVideoXML reads.
    ''' </summary>
    Public Shared Sub SaveVideoXML(ByVal Name As String, ByVal Interval As Integer, ByVal MyData As List(Of BELVETECVidSnapshot))

        Dim FilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "Videos\"
        Dim Count As Integer
        Dim myName As String = Name
        Dim myFile As String = FilePath & myName & ".xml"

        If myName = "" Then Exit Sub

        Try
            If Directory.Exists(FilePath) Then
            Else
                Directory.CreateDirectory(FilePath)
            End If
        Catch ex As Exception

        End Try

        Try

            XMLHelper.Write_XML_Value(myFile, "/Video", "FrameCount", MyData.Count - 1)
            XMLHelper.Write_XML_Value(myFile, "/Video", "FrameInterval", Interval)

            Count = 0
            For Each myRow As BELVETECVidSnapshot In MyData
                XMLHelper.Write_XML_Value(myFile, "/Video", "Name" & Count, myRow.Name)
                XMLHelper.Write_XML_Value(myFile, "/Video", "Pause" & Count, myRow.Pause)
                XMLHelper.Write_XML_Value(myFile, "/Video", "LX" & Count, myRow.LocationX)
                XMLHelper.Write_XML_Value(myFile, "/Video", "LY" & Count, myRow.LocationY)
                XMLHelper.Write_XML_Value(myFile, "/Video", "LZ" & Count, myRow.LocationZ)
                XMLHelper.Write_XML_Value(myFile, "/Video", "TX" & Count, myRow.TargetX)
                XMLHelper.Write_XML_Value(myFile, "/Video", "TY" & Count, myRow.TargetY)
                XMLHelper.Write_XML_Value(myFile, "/Video", "TZ" & Count, myRow.TargetZ)
                XMLHelper.Write_XML_Value(myFile, "/Video", "isSightDistance" & Count, myRow.isSightDistance)
                XMLHelper.Write_XML_Value(myFile, "/Video", "TargetHeight" & Count, myRow.TargetHeight)

                Count = Count + 1
            Next
        Catch ex As Exception

        End Try

        ' DisplayName is always written as "True" and no DisplayTarget key is written, so
        ' LoadVideoXML leaves that checkbox unchanged for files made here.
        XMLHelper.Write_XML_Value(myFile, "/Video", "DisplayName", "True")

    End Sub

    ''' <summary>
    ''' Saves the grid under the name typed in cboVideos in the .vid layout, writing every row of
    ''' dgvSnapshots in order and then both checkbox states as the last two lines.
    ''' </summary>
    Public Shared Sub SaveVideo(ByVal MyData As AJEBfrmVisCreateVideo)

        Dim FilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "Videos\"
        Dim Count As Integer
        Dim myName As String = MyData.cboVideos.Text
        Dim myFile As String = FilePath & myName & ".vid"

        If myName = "" Then Exit Sub

        Try
            If Directory.Exists(FilePath) Then
            Else
                Directory.CreateDirectory(FilePath)
            End If
        Catch ex As Exception

        End Try

        Dim writer As New StreamWriter(myFile)

        Try

            ' Row count minus one, so that LoadVideo's "0 To FrameCount" loop covers every row
            ' written below.
            writer.WriteLine(MyData.dgvSnapshots.Rows.Count - 1)
            writer.WriteLine(MyData.txtInterval.Text)

            Count = 0
            For Each myRow As DataGridViewRow In MyData.dgvSnapshots.Rows
                writer.WriteLine(myRow.Cells(0).Value)
                writer.WriteLine(myRow.Cells(1).Value)
                writer.WriteLine(myRow.Cells(2).Value)
                writer.WriteLine(myRow.Cells(3).Value)
                writer.WriteLine(myRow.Cells(4).Value)
                writer.WriteLine(myRow.Cells(5).Value)
                writer.WriteLine(myRow.Cells(6).Value)
                writer.WriteLine(myRow.Cells(7).Value)
                writer.WriteLine(myRow.Cells(8).Value)
                writer.WriteLine(myRow.Cells(9).Value)

                Count = Count + 1
            Next
            writer.WriteLine(MyData.chkDisplayName.Checked)
            writer.WriteLine(MyData.chkDrawTarget.Checked)

            writer.Close()

        Catch ex As Exception
            writer.Close()
        End Try

    End Sub

    ''' <summary>
    ''' XML counterpart of the grid-based SaveVideo: same key names and per-row index suffixes, plus
    ''' both checkbox states.
    ''' </summary>
    Public Shared Sub SaveVideoXML(ByVal MyData As AJEBfrmVisCreateVideo)

        Dim FilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "Videos\"
        Dim Count As Integer
        Dim myName As String = MyData.cboVideos.Text
        Dim myFile As String = FilePath & myName & ".xml"

        If myName = "" Then Exit Sub

        Try
            If Directory.Exists(FilePath) Then
            Else
                Directory.CreateDirectory(FilePath)
            End If
        Catch ex As Exception

        End Try

        Try

            XMLHelper.Write_XML_Value(myFile, "/Video", "FrameCount", MyData.dgvSnapshots.Rows.Count - 1)
            XMLHelper.Write_XML_Value(myFile, "/Video", "FrameInterval", MyData.txtInterval.Text)

            Count = 0
            For Each myRow As DataGridViewRow In MyData.dgvSnapshots.Rows
                XMLHelper.Write_XML_Value(myFile, "/Video", "Name" & Count, myRow.Cells(0).Value)
                XMLHelper.Write_XML_Value(myFile, "/Video", "Pause" & Count, myRow.Cells(1).Value)
                XMLHelper.Write_XML_Value(myFile, "/Video", "LX" & Count, myRow.Cells(2).Value)
                XMLHelper.Write_XML_Value(myFile, "/Video", "LY" & Count, myRow.Cells(3).Value)
                XMLHelper.Write_XML_Value(myFile, "/Video", "LZ" & Count, myRow.Cells(4).Value)

                XMLHelper.Write_XML_Value(myFile, "/Video", "TX" & Count, myRow.Cells(5).Value)
                XMLHelper.Write_XML_Value(myFile, "/Video", "TY" & Count, myRow.Cells(6).Value)
                XMLHelper.Write_XML_Value(myFile, "/Video", "TZ" & Count, myRow.Cells(7).Value)

                XMLHelper.Write_XML_Value(myFile, "/Video", "isSightDistance" & Count, myRow.Cells(8).Value)
                XMLHelper.Write_XML_Value(myFile, "/Video", "TargetHeight" & Count, myRow.Cells(9).Value)
                Count = Count + 1
            Next

            XMLHelper.Write_XML_Value(myFile, "/Video", "DisplayName", MyData.chkDisplayName.Checked)
            XMLHelper.Write_XML_Value(myFile, "/Video", "DisplayTarget", MyData.chkDrawTarget.Checked)

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Joins the captured bitmaps in ScreenshotList into SaveLocation\Name.avi at FrameRate,
    ''' deletes the temporary images and opens the result with the shell's default handler. Every
    ''' stage is wrapped separately, so a failed write still leads on to cleanup and the launch
    ''' attempt.
    ''' </summary>
    Public Shared Sub CreateAVI()

        Try
            If SaveLocation = "" Then

                Dim ans As String
                ans = MsgBox("No save location has been set. Please specify a save location via the record settings.", vbInformation, "Video  Output")

            Else

                Dim i As Integer

                ' EmitIndex1 adds the older idx1 index to the AVI alongside the stream's own
                ' index.
                Dim writer As New AviWriter(SaveLocation & "\" & Name & ".avi")

                writer.FramesPerSecond = FrameRate
                writer.EmitIndex1 = True

                ' The first capture fixes the stream's width and height, so every later frame must
                ' have the same size and pixel layout for its bytes to fill exactly one frame; an
                ' empty list throws here and skips the whole write.
                Dim bitMap1 As Bitmap = Bitmap.FromFile(ScreenshotList.Item(0))

                Dim supportedEncoders = Mpeg4VcmVideoEncoder.GetAvailableCodecs()

                Dim vEncoder = New UncompressedVideoEncoder(bitMap1.Width, bitMap1.Height)

                Dim stream = writer.AddEncodingVideoStream(vEncoder, True, bitMap1.Width, bitMap1.Height)

                ' The loop starts at index 1, so the first capture sets the stream size but is not
                ' itself written as a frame.
                For i = 1 To ScreenshotList.Count - 1

                    Try
                        Dim pixels = New Byte(stream.Width * stream.Height * 4 - 1) {}

                        Dim Bitmap2 As Bitmap = Bitmap.FromFile(ScreenshotList(i))

                        ' The buffer allocated above is replaced by the array that GetRGBValues
                        ' returns; the stream is given that array's full length.
                        pixels = GetRGBValues(Bitmap2)

                        stream.WriteFrame(True, pixels, 0, pixels.Length)

                    Catch ex As Exception

                    End Try

                Next

                writer.Close()

            End If
        Catch ex As Exception

        End Try

        ' Each pass tries every listed path again and ignores individual failures, so a file still
        ' locked on one pass can be removed on a later pass.
        Try
            Call DeleteTempFiles()
        Catch ex As Exception

        End Try

        Try
            Call DeleteTempFiles()
        Catch ex As Exception

        End Try

        Try
            Call DeleteTempFiles()
        Catch ex As Exception

        End Try

        ' Runs even when no AVI was written, in which case starting the process fails and the
        ' error is swallowed.
        Try
            Dim StartInfo As New ProcessStartInfo
            StartInfo.FileName = SaveLocation & "\" & Name & ".avi"
            StartInfo.UseShellExecute = True
            System.Diagnostics.Process.Start(StartInfo)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every file named in ScreenshotList one by one, so one locked or missing file does
    ''' not stop the rest; the list itself is left as it is.
    ''' </summary>
    Public Shared Sub DeleteTempFiles()

        Dim i As Integer

        For i = 0 To ScreenshotList.Count - 1
            Try
                File.Delete(ScreenshotList(i))
            Catch ex As Exception

            End Try

        Next
    End Sub

    ''' <summary>
    ''' Adds one yellow sphere of radius TargetHeight/2 as the target marker, but only while
    ''' TargetCreated is False and the height is non-zero, so repeated calls do not stack markers.
    ''' Example: a height of 1.8 gives a radius of 0.9.
    ''' </summary>
    Public Shared Sub DrawTarget(ByRef myVP As Control.Design, TargetHeight As Double)

        Try

            If TargetCreated = False And TargetHeight <> 0 Then

                ' The new sphere is treated as sitting at the origin, and updateTarget computes
                ' its relative moves from this point.
                PreviousX = 0
                PreviousY = 0
                PreviousZ = 0

                Dim geo As Mesh

                Dim radius As Double = TargetHeight / 2

                geo = Mesh.CreateSphere(radius, 10, 10, Mesh.natureType.Smooth)

                ' Colour is set to yellow even though the display colour comes from the layer,
                ' because updateTarget and RemoveTarget find the marker by this Color value.
                geo.ColorMethod = colorMethodType.byLayer
                geo.Color = Color.Yellow

                Try
                    ' The triangle array's upper bound is stored as a signature; together with the
                    ' yellow colour and the Mesh type, it tells the marker apart from other
                    ' entities.
                    BELVETECVisualisation.TargetTriangleCount = UBound(geo.Triangles)
                Catch ex As Exception

                End Try

                myVP.Entities.Add(geo)
                myVP.Refresh()
                myVP.Update()

                TargetCreated = True

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Moves the marker so that its top sits at the given point: the centre goes to Z -
    ''' TargetHeight/2. Example: with Previous at (0,0,0), target (10,5,2) and height 1.8, the
    ''' centre goes to (10,5,1.1) and the translation is (10,5,1.1).
    ''' </summary>
    Public Shared Sub updateTarget(ByRef myVP As Control.Design, TargetX As Double, TargetY As Double, TargetZ As Double, TargetHeight As Double)

        Dim myCount As Integer = 0

        Try

            Dim geometry As Mesh

            For Each geo As Entity In myVP.Entities
                myCount = myCount + 1

                ' An entity counts as the marker only when its colour, its type name and its
                ' triangle upper bound all match what DrawTarget recorded.
                If geo.Color = Color.Yellow Then
                    If geo.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then
                        geometry = geo
                        If UBound(geometry.Triangles) = BELVETECVisualisation.TargetTriangleCount Then

                            Dim currentPoint As New Point3D(TargetX, TargetY, TargetZ - (TargetHeight / 2))

                            Dim previousPoint As New Point3D(PreviousX, PreviousY, PreviousZ)

                            Dim movementVector = Vector3D.Subtract(currentPoint, previousPoint)

                            geo.Translate(movementVector)

                            myVP.Entities.Regen()

                            myVP.Update()

                            ' Previous is updated only after a successful translate, so the next
                            ' call moves the sphere relative to its new centre.
                            PreviousX = TargetX
                            PreviousY = TargetY
                            PreviousZ = TargetZ - (TargetHeight / 2)

                        End If

                    End If
                End If

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Removes the entity that matches the marker signature and clears TargetCreated, so the next
    ''' DrawTarget builds a new sphere.
    ''' </summary>
    Public Shared Sub RemoveTarget(ByRef myVP As Control.Design)

        Dim geo As Mesh
        Dim tmpGeo As Mesh

        Try
            For Each mygeo As Entity In myVP.Entities
                Try
                    If mygeo.Color = Color.Yellow Then
                        If mygeo.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then
                            tmpGeo = mygeo
                            If UBound(tmpGeo.Triangles) = BELVETECVisualisation.TargetTriangleCount Then
                                geo = mygeo
                                myVP.Entities.Remove(geo)
                                TargetCreated = False
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Points the active camera from Location at Target. A line is built from the target to the
    ''' location; its direction sets the view, and its length becomes the camera distance. Once
    ''' Target and Distance are set, UpdateLocation places the camera.
    ''' </summary>
    Public Shared Sub setCameraLocation(ByRef myVP As Control.Design, Location As Point3D, Target As Point3D, UpdatePlanes As Boolean, Optional forceUpdate As Boolean = False, Optional fullPlaneUpdate As Boolean = False, Optional bearing As Double = 0)
        Try

            Dim curline As Entities.Line
            Dim vector As New Vector3D

            curline = New devDept.Eyeshot.Entities.Line(New Point3D(Target.X, Target.Y, Target.Z), New Point3D(Location.X, Location.Y, Location.Z))
            ' A non-zero bearing, in radians measured from +X, replaces the start of the line with
            ' a point at the same distance from Location along that bearing, at Target's height.
            ' Example: Location (0,0,0), Target (3,4,0), bearing π/2 gives a start point of
            ' (0,5,0).
            If bearing <> 0 Then
                Dim changeX As Double = (curline.Length * Math.Cos(bearing)) + Location.X
                Dim changeY As Double = (curline.Length * Math.Sin(bearing)) + Location.Y
                curline = New devDept.Eyeshot.Entities.Line(New Point3D(changeX, changeY, Target.Z), New Point3D(Location.X, Location.Y, Location.Z))

            End If
            vector = curline.Direction
            myVP.SetView(vector, False, 10, False)

            myVP.ActiveViewport.Camera.Target = New Point3D(Target.X, Target.Y, Target.Z)
            myVP.ActiveViewport.Camera.Distance = curline.Length
            myVP.ActiveViewport.Camera.UpdateLocation()
            currentDirection = vector
            ' Near and far planes are fitted after the camera moves, so the geometry stays inside
            ' the clipping range from the new position.
            myVP.AdjustNearAndFarPlanes()

            If UpdatePlanes Then AJEBclsVisTrees.UpdatePlanes(myVP, forceUpdate, fullPlaneUpdate)
            ' During animation the caller handles redraws, so the viewport is invalidated only
            ' when no animation is running.
            If Not BELVETECVisualisation.visform.animating Then myVP.Invalidate()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds VideoPoints from the grid: each row and the row after it form one segment, along
    ''' which the camera moves from location to location and the target moves from target to target.
    ''' Cell 1 is a hold count that repeats the segment's first sample. A row that fails to parse is
    ''' skipped whole.
    ''' </summary>
    Public Shared Sub CalculatePathPoints(myData As DataGridView, Interval As Double)

        Dim PriorityCount As Integer
        Dim StartPause As Boolean = False
        Dim StartPauseTime As Double = 0
        Dim EndPause As Boolean = False
        Dim EndPauseTime As Double = 0

        VideoPoints.Clear()

        CurrentIndex = 0

        Dim i As Integer

        ' The loop stops at the second-to-last row, because each pass also reads the row after it;
        ' the last row only ever serves as an end point.
        For RowIndex As Integer = 0 To myData.Rows.Count - 2

            Try

                Dim currentrow As DataGridViewRow = myData.Rows(RowIndex)
                Dim nextrow As DataGridViewRow = myData.Rows(RowIndex + 1)

                Dim p1 As New Point3D(currentrow.Cells(2).Value, currentrow.Cells(3).Value, currentrow.Cells(4).Value)
                Dim p2 As New Point3D(currentrow.Cells(5).Value, currentrow.Cells(6).Value, currentrow.Cells(7).Value)
                Dim p1next As New Point3D(nextrow.Cells(2).Value, nextrow.Cells(3).Value, nextrow.Cells(4).Value)
                Dim p2next As New Point3D(nextrow.Cells(5).Value, nextrow.Cells(6).Value, nextrow.Cells(7).Value)

                ' Pause values are taken only when cell 9 is non-zero; otherwise StartPause and
                ' StartPauseTime keep the values from the last row that set them.
                Try
                    If currentrow.Cells(9).Value <> 0 Then
                        StartPause = currentrow.Cells(8).Value
                        StartPauseTime = currentrow.Cells(9).Value
                        EndPause = nextrow.Cells(8).Value
                        EndPauseTime = nextrow.Cells(9).Value
                    End If

                Catch ex As Exception

                End Try

                PriorityCount = CInt(currentrow.Cells(1).Value)

                Dim l1 As New devDept.Eyeshot.Entities.Line(New Point3D(p1.X, p1.Y, p1.Z), New Point3D(p1next.X, p1next.Y, p1next.Z))
                Dim l2 As New devDept.Eyeshot.Entities.Line(New Point3D(p2.X, p2.Y, p2.Z), New Point3D(p2next.X, p2next.Y, p2next.Z))
                ' With an interval of 0, each segment produces only its start sample: one copy
                ' when the hold count is 0, or HoldCount + 1 copies when it is not, plus one more
                ' below. Example: a hold count of 3 gives 4 + 1 = 5 identical samples.
                If Interval = 0 Then

                    'handle the priority 0 item
                    If PriorityCount = 0 Then
                        VideoPoints.Add(New PathPoint(p1, p2, currentrow.Cells(0).Value, StartPause, StartPauseTime, True))
                    Else
                        'Add the same point to the videoPoints
                        For i = 0 To PriorityCount
                            VideoPoints.Add(New PathPoint(p1, p2, currentrow.Cells(0).Value, StartPause, StartPauseTime, True))
                        Next
                    End If

                    VideoPoints.Add(New PathPoint(p1, p2, currentrow.Cells(0).Value, StartPause, StartPauseTime, True))

                Else


                    Dim ptarray() As devDept.Geometry.Point3D
                    ' Camera positions are spaced Interval apart along the location line, and the
                    ' hold copies at the segment start are added before them.
                    ptarray = l1.GetPointsByLength(Interval)

                    If PriorityCount = 0 Then
                        VideoPoints.Add(New PathPoint(p1, p2, currentrow.Cells(0).Value, StartPause, StartPauseTime, True))
                    Else
                        For i = 0 To PriorityCount
                            VideoPoints.Add(New PathPoint(p1, p2, currentrow.Cells(0).Value, StartPause, StartPauseTime, True))
                        Next
                    End If

                    Dim j As Integer
                    For j = 0 To UBound(ptarray) - 1
                        ' Each camera point gets a target at the same fraction of the target line.
                        ' Example: five camera points (upper bound 4) give j = 0..3 and fractions
                        ' 0, 1/3, 2/3 and 1, so the target reaches the next row's target at the
                        ' fourth point, and the fifth point is not added.
                        Dim percent As Double = j / (UBound(ptarray) - 1)

                        Dim retLength As Double = 0
                        Dim specifiedPoint As Point3D = returnPointPercent(percent, l2, retLength)
                        VideoPoints.Add(New PathPoint((ptarray(j)), specifiedPoint, currentrow.Cells(0).Value, StartPause, StartPauseTime, True))

                    Next

                End If

            Catch ex As Exception

            End Try
        Next

    End Sub

    Public Shared Function returnPointPercent(Percent As Double, MyLine As Entities.Line, Optional retLength As Double = 0) As Point3D
        'Returns the point along a line based on a percentage
        Dim retPoint As Point3D
        Dim LineLength As Double = MyLine.Length * Percent

        retPoint = MyLine.PointAt(LineLength)

        ' retLength is passed by value, so this assignment does not reach the caller's variable.
        retLength = LineLength

        Return retPoint

    End Function

    ''' <summary>
    ''' Take a screen shot for AVI and up
    ''' </summary>
    ''' <param name="turnOnMVWidgets">Optional Parameter to indicate if we want the Multiviewport Widgets (ie. Toolbar) to show once the screenshot is taken. Defaults to true</param>
    Public Shared Sub TakeScreenshot(ByRef myVP As Control.Design, ByRef Myform As AJEBfrmVisualisation, Optional turnOnMVWidgets As Boolean = True)

        ' Hides the coordinate icon, the toolbar, the view cube and the status strip so they stay
        ' out of the frame, captures the viewport, optionally stamps the watermark, saves the
        ' frame to the temp folder and appends its path to ScreenshotList.
        Try

            myVP.ActiveViewport.CoordinateSystemIcon.Visible = False
            myVP.ActiveViewport.ToolBar.Visible = False
            myVP.ActiveViewport.ViewCubeIcon.Visible = False
            Myform.StatusStrip1.Visible = False
            myVP.Update()

            Dim MyImage As Bitmap

            ' The animating and non-animating branches do the same thing: offscreen render and
            ' sleep, or a screen copy when safeMode is set.
            If BELVETECVisualisation.visform.animating Then
                If Not safeMode Then
                    MyImage = myVP.RenderToBitmap(New System.Drawing.Size(1920, 1080), True, True)

                    Threading.Thread.Sleep(frameCaptureInterval)
                Else
                    MyImage = getBitmap(myVP)
                End If
            Else
                If Not safeMode Then
                    MyImage = myVP.RenderToBitmap(New System.Drawing.Size(1920, 1080), True, True)

                    Threading.Thread.Sleep(frameCaptureInterval)
                Else
                    MyImage = getBitmap(myVP)

                End If


            End If

            ' The watermark is placed 5 pixels in from the bottom-right corner; with a 200x50 mark
            ' on a 1920x1080 frame it lands at (1715, 1025).
            If AddWaterMark Then
                Dim Tmp_Bmp As Bitmap = Bitmap.FromFile(WaterMarkFile, True)
                DrawWatermark(Tmp_Bmp, MyImage, MyImage.Width - Tmp_Bmp.Width - 5, MyImage.Height - Tmp_Bmp.Height - 5)
            End If

            ' The name uses the list's count before the add, so files are numbered 0, 1, 2… in
            ' capture order, and that order becomes the frame order in CreateAVI.
            Dim SnapshotFileName As String = IO.Path.Combine(TempImageLocation, "TmpBMP" & ScreenshotList.Count & ".bmp")

            MyImage.Save(SnapshotFileName)
            ScreenshotList.Add(SnapshotFileName)

            ' Callers taking several frames in a row can pass False to keep the overlays hidden
            ' between captures.
            If turnOnMVWidgets = True Then
                myVP.ActiveViewport.CoordinateSystemIcon.Visible = True
                myVP.ActiveViewport.ToolBar.Visible = True
                myVP.ActiveViewport.ViewCubeIcon.Visible = True
                Myform.StatusStrip1.Visible = True
                myVP.Update()
            End If
            MyImage.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns a new 32-bit ARGB copy whose alpha is scaled by OpacityPercent/100, leaving the
    ''' source bitmap unchanged. Only the upper limit is clamped.
    ''' </summary>
    Private Shared Function FadeBitmap(ByVal bmp As Bitmap, ByVal OpacityPercent As Single) As Bitmap
        ' Make a new bitmap.
        Dim new_bm As New Bitmap(bmp.Width, bmp.Height,
            Imaging.PixelFormat.Format32bppArgb)

        ' Make sure the percentage is in range.
        OpacityPercent = Math.Min(OpacityPercent, 100)

        ' Make the ColorMatrix.
        Using image_attributes As New ImageAttributes()
            Dim color_matrix As New ColorMatrix()
            ' Matrix33 scales the alpha channel of the identity colour matrix; 70 gives 0.7, so a
            ' pixel with alpha 50 becomes 35.
            color_matrix.Matrix33 = OpacityPercent / 100
            image_attributes.SetColorMatrix(color_matrix)

            ' Make the PointF array giving the image's corners.
            Dim corners() As PointF = {
                New System.Drawing.Point(0, 0),
                New System.Drawing.Point(bmp.Width, 0),
                New System.Drawing.Point(0, bmp.Height)
            }

            ' Draw the image onto the new bitmap.
            Using gr As Graphics = Graphics.FromImage(new_bm)
                gr.Clear(Color.Transparent)
                gr.DrawImage(bmp, corners, New RectangleF(System.Drawing.Point.Empty, bmp.Size),
                    GraphicsUnit.Pixel, image_attributes)
            End Using
        End Using

        ' Return the result.
        Return new_bm
    End Function

    ''' <summary>
    ''' Blends the watermark onto result_bm at (x, y). The watermark's own pixels are first
    ''' rewritten in place with alpha 50, which discards whatever transparency the file carried, and
    ''' then faded by WaterMarkTransparency.
    ''' </summary>
    Public Shared Sub DrawWatermark(ByVal watermark_bm As Bitmap, ByVal result_bm As Bitmap, ByVal x As Integer, ByVal y As Integer)
        ' A palette image (an indexed PNG) takes no SetPixel: its colours are copied to a full-colour one first.
        If (watermark_bm.PixelFormat And Imaging.PixelFormat.Indexed) <> 0 Then watermark_bm = New Bitmap(watermark_bm)
        For pixelY As Integer = 0 To watermark_bm.Height - 1
            For pixelX As Integer = 0 To watermark_bm.Width - 1
                Dim p As Color = watermark_bm.GetPixel(pixelX, pixelY)
                ' Example: a pixel (255, 200, 10, 10) becomes (50, 200, 10, 10), and FadeBitmap at
                ' 70 percent then takes its alpha to 35.
                watermark_bm.SetPixel(pixelX, pixelY, Color.FromArgb(50, p.R, p.G, p.B))

            Next
        Next

        watermark_bm = FadeBitmap(watermark_bm, WaterMarkTransparency)

        Dim result_gr As Graphics = Graphics.FromImage(result_bm)
        result_gr.DrawImage(watermark_bm, x, y)
    End Sub

    ' ''' Takes a screenshot and stores it in the public variable ScreenshotList.
    ' ''' <param name = "myVP">The Multiviewport object the screenshot is taking place with</param>
    Public Shared Sub TakeSnapShot(ByRef myVP As Control.Design, Optional planarSightCheck As Boolean = False, Optional ByRef curSightLine As SightLine = Nothing, Optional updateTargetArea As Boolean = False)

        ' The guard flag is set before any work starts and cleared on every path out, so
        ' overlapping calls from timers or events cannot capture at the same time.
        If takingScreenShot <> True Then

            takingScreenShot = True
            ' The blank 1920x1080 bitmap is replaced by the capture in normal mode; in
            ' planar-check mode it is never drawn on and is only disposed.
            Dim MyImage As New Bitmap(1920, 1080)

            Try
                If planarSightCheck Then

                    Try

                        ' With updateTargetArea set, no image is taken: the benchmark area is
                        ' copied onto the check and onto the sight line as its total pixel area.
                        If updateTargetArea Then
                            Dim curTarget As Integer
                            curTarget = BELVETECPlanarSightCheck.returnBenchmarkArea
                            BELVETECPlanarSightCheck.calculatedPixelArea = curTarget
                            curSightLine.totalPixelArea = curTarget
                        Else
                            ' Otherwise the viewport is rendered, matching pixels are counted, and
                            ' the image is saved as a JPEG named by the sight line's chainage in
                            ' the check's output directory.
                            Dim currentImage As Bitmap = myVP.RenderToBitmap(1)

                            Dim tmpArea As Integer = BELVETECPlanarSightCheck.countPixels(currentImage, True)
                            curSightLine.imageLocation = BELVETECPlanarSightCheck.outputDirectory & curSightLine.Chainage & ".jpg"
                            curSightLine.totalPixelsFound = tmpArea
                            BELVETECPlanarSightCheck.curWriteData = BELVETECPlanarSightCheck.curWriteData & "Total Area: " & curSightLine.totalPixelArea & "Found: " & curSightLine.totalPixelsFound

                            currentImage.Save(curSightLine.imageLocation, System.Drawing.Imaging.ImageFormat.Jpeg)


                        End If

                        ' The viewport size is recorded on both paths so the check knows the
                        ' bitmap dimensions.
                        BELVETECPlanarSightCheck.bitmapWidth = myVP.Width
                        BELVETECPlanarSightCheck.bitmapHeight = myVP.Height

                    Catch ex As Exception

                        ' An error replaces the accumulated write data with the exception message.
                        BELVETECPlanarSightCheck.curWriteData = ex.Message

                    End Try
                Else


                    If safeMode Then

                        MyImage = getBitmap(myVP)

                    Else

                        ' The viewport is updated first so the offscreen render shows its current
                        ' state.
                        myVP.Update()

                        MyImage = myVP.RenderToBitmap(New System.Drawing.Size(1920, 1080), True, True)
                    End If

                End If

            Catch ex As Exception


            End Try

            If BELVETECVisualisation.visform.animating = False Then
            End If


            'rendering screenshots
            If AddWaterMark And planarSightCheck = False Then
                ' The watermark bitmap is loaded from disk on every frame.
                Dim Tmp_Bmp As Bitmap = Bitmap.FromFile(WaterMarkFile, True)
                DrawWatermark(Tmp_Bmp, MyImage, MyImage.Width - Tmp_Bmp.Width - 5, MyImage.Height - Tmp_Bmp.Height - 5)
            End If

            Try
                If Not planarSightCheck Then
                    ' Same naming scheme as TakeScreenshot, so frames from either method share one
                    ' numbered sequence in ScreenshotList.
                    Dim SnapshotFileName As String = IO.Path.Combine(TempImageLocation, "TmpBMP" & ScreenshotList.Count & ".bmp")

                    If Directory.Exists(TempImageLocation) = False Then
                        Directory.CreateDirectory(TempImageLocation)
                    End If

                    If MyImage IsNot Nothing Then
                        MyImage.Save(SnapshotFileName)
                    End If

                    ScreenshotList.Add(SnapshotFileName)
                End If
            Catch ex As Exception
                takingScreenShot = False

            End Try

            Try
                If MyImage IsNot Nothing Then
                    MyImage.Dispose()
                End If
            Catch ex As Exception

            End Try

            takingScreenShot = False

        End If


    End Sub


    ''' <summary>
    ''' Copies the on-screen pixels under a control, so it captures whatever is visible at that
    ''' spot, including any window lying over it, at the control's current size rather than
    ''' 1920x1080.
    ''' </summary>
    Private Shared Function getBitmap(pCtrl As System.Windows.Forms.Control) As Bitmap

        'we capture the image of the control's screen area
        Dim MyBounds As New Bitmap(pCtrl.Width, pCtrl.Height)
        Dim MyGraph As Graphics = Graphics.FromImage(MyBounds)

        ' Location is relative to the parent, so the parent converts it to screen coordinates; a
        ' control without a parent throws here.
        Dim MyPoint As System.Drawing.Point = pCtrl.Parent.PointToScreen(pCtrl.Location)

        MyGraph.CopyFromScreen(MyPoint, System.Drawing.Point.Empty, MyBounds.Size)
        MyGraph.Dispose()
        'we return the formatted image
        Return MyBounds

    End Function


End Class
