' Writes an elevation grid to a 32-bit floating-point TIFF and a matching .tfw world file. The
' grid comes from the constructor or from readElevationsfromFile, and CreateTiff must run after
' it. While the file is written, a tag extender registers the GDAL_NODATA tag and chains to the
' previous extender. The previous extender is reinstalled once the TIFF is closed.
Imports BitMiracle.LibTiff.Classic 'TIFF processing
Imports System.IO

Public Class BELVETECTiffCreate
    Private FileName As String
    Private Width As Integer
    Private Height As Integer
    Private Scale As Double
    Private Elevations(,) As Double
    Private TopLeftX As Double
    Private TopLeftY As Double
    Private Const GDAL_NODATA As TiffTag = CType(42113, TiffTag)
    ''' <summary>
    ''' Holds whichever extender was installed before this one, so TagExtender can chain to it and
    ''' CreateTiff can restore it.
    ''' </summary>
    Private Shared m_parentExtender As Tiff.TiffExtendProc

    Public Sub New(_FileName As String, _Width As Integer, _Height As Integer, _Scale As Double, _Elevations(,) As Double, _TopLeftX As Double, _TopLeftY As Double)    '(New array(x, y) As Double)
        FileName = _FileName
        Width = _Width
        Height = _Height
        Scale = _Scale
        Elevations = _Elevations
        TopLeftX = _TopLeftX
        TopLeftY = _TopLeftY
    End Sub

    ''' <summary>
    ''' The file gives the height, then the width, then x, y and z lines for each cell. Only z is
    ''' kept. A read or parse failure inside the loop is swallowed, and the grid keeps whatever was
    ''' stored before it.
    ''' </summary>
    Public Sub readElevationsfromFile(ByVal CoordsFileName As String)

        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim i As Integer
        Dim j As Integer

        Dim sr As New StreamReader(CoordsFileName)

        Height = sr.ReadLine
        Width = sr.ReadLine

        ' ReDim takes upper bounds, so the array has Height + 1 rows and Width + 1 columns.
        ReDim Elevations(Height, Width)

        x = sr.ReadLine
        y = sr.ReadLine
        z = sr.ReadLine

        Elevations(0, 0) = z

        Try
            For i = 1 To Height - 1
                For j = 1 To Width - 1
                    x = sr.ReadLine
                    y = sr.ReadLine
                    z = sr.ReadLine
                    Elevations(i, j) = z
                Next j
            Next i
        Catch ex As Exception

        End Try
        sr.Close()

    End Sub

    Public Sub CreateTiff()

        Dim w As StreamWriter
        Try


            m_parentExtender = Tiff.SetTagExtender(AddressOf TagExtender)

            Dim testG As Integer = 3


            Using tifFile As Tiff = Tiff.Open(FileName, "w")
                ' Writes three directories with identical tags and pixels. Each one after the
                ' first finishes the previous directory before a new one is created.
                For j = 0 To testG - 1
                    If j <> 0 Then
                        tifFile.WriteDirectory()
                        tifFile.CreateDirectory()
                        tifFile.SetDirectory(CType(j, Short))
                    End If

                    ' A no-data value of 0 matches the 0 written below for cells holding -9999.
                    tifFile.SetField(GDAL_NODATA, 0)
                    tifFile.SetField(TiffTag.IMAGEWIDTH, Width)
                    tifFile.SetField(TiffTag.IMAGELENGTH, Height)
                    tifFile.SetField(TiffTag.SAMPLESPERPIXEL, 1)
                    tifFile.SetField(TiffTag.BITSPERSAMPLE, 32)
                    tifFile.SetField(TiffTag.ORIENTATION, Orientation.TOPLEFT)
                    tifFile.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                    tifFile.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISBLACK)
                    tifFile.SetField(TiffTag.COMPRESSION, Compression.NONE)

                    tifFile.SetField(TiffTag.SAMPLEFORMAT, SampleFormat.IEEEFP)


                    tifFile.CheckpointDirectory()

                    For y = 0 To Height - 1
                        Dim scanline(Width - 1) As Integer
                        Dim smap As SampleUnion
                        For x = 0 To Width - 1
                            ' Elevations is indexed row first: (y, x).
                            If Elevations(y, x) = -9999 Then
                                scanline(x) = 0
                            Else
                                ' The sample goes in through SampleUnion.FloatValue and out
                                ' through LongValue, so the scanline holds that union's integer
                                ' form rather than a rounded number.
                                smap.FloatValue = Elevations(y, x)

                                Dim zz As Integer = smap.LongValue

                                scanline(x) = zz
                            End If
                        Next
                        ' Four bytes per Integer, matching the 32 bits per sample declared above.
                        Dim scanBuffer(scanline.Length * 4 - 1) As Byte
                        Buffer.BlockCopy(scanline, 0, scanBuffer, 0, scanBuffer.Length)

                        tifFile.WriteScanline(scanBuffer, y)
                    Next

                Next
            End Using

            Tiff.SetTagExtender(m_parentExtender)

            ' The world file lines are pixel width, two zero rotation terms, negative pixel height
            ' because rows run downward, then the top-left X and Y.
            Dim worldFileName As String = Path.ChangeExtension(FileName, "tfw")
            w = New StreamWriter(worldFileName)
            w.WriteLine(Scale)
            w.WriteLine("0.0000000000")
            w.WriteLine("0.0000000000")
            w.WriteLine("-" & Scale)
            w.WriteLine(TopLeftX)
            w.WriteLine(TopLeftY)
            w.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Registers GDAL_NODATA as a variable-length ASCII field, then runs the previously installed
    ''' extender so its tags stay known.
    ''' </summary>
    Private Sub TagExtender(tif As Tiff)
        Dim tiffFieldInfo As TiffFieldInfo() = New TiffFieldInfo() {
New TiffFieldInfo(GDAL_NODATA, BitMiracle.LibTiff.Classic.TiffFieldInfo.Variable, BitMiracle.LibTiff.Classic.TiffFieldInfo.Variable, TiffType.ASCII, 65, True, False, "GDAL_NODATA")}

        tif.MergeFieldInfo(tiffFieldInfo, tiffFieldInfo.Length)
        If m_parentExtender IsNot Nothing Then
            m_parentExtender(tif)
        End If
    End Sub


End Class
