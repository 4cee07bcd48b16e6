' Small working replacement of SharpAvi: an AVI (RIFF) writer of one video stream, with the uncompressed
' encoder (32-bit top-down frames in, 24-bit bottom-up DIB frames out) and the AVI 1.0 index.
Imports System.IO

Namespace SharpAvi.Codecs

    Public Interface IVideoEncoder
        ReadOnly Property Codec As String
        ReadOnly Property BitsPerPixel As Integer
        Function EncodeFrame(source As Byte(), srcOffset As Integer) As Byte()
    End Interface

    Public Class UncompressedVideoEncoder
        Implements IVideoEncoder
        Private ReadOnly width, height As Integer

        Public Sub New(width As Integer, height As Integer)
            Me.width = width : Me.height = height
        End Sub

        Public ReadOnly Property Codec As String = "DIB " Implements IVideoEncoder.Codec
        Public ReadOnly Property BitsPerPixel As Integer = 24 Implements IVideoEncoder.BitsPerPixel

        Public Function EncodeFrame(source As Byte(), srcOffset As Integer) As Byte() Implements IVideoEncoder.EncodeFrame
            Dim stride = (width * 3 + 3) And Not 3
            Dim dest(stride * height - 1) As Byte
            For y = 0 To height - 1
                For x = 0 To width - 1
                    Array.Copy(source, srcOffset + (y * width + x) * 4, dest, (height - 1 - y) * stride + x * 3, 3)
                Next
            Next
            Return dest
        End Function
    End Class

    Public Class CodecInfo
        Public Property Codec As String
        Public Property Name As String
    End Class

    Public Class Mpeg4VcmVideoEncoder
        ''' <summary>The MPEG-4 codecs of Windows' Video Compression Manager; there is none here.</summary>
        Public Shared Function GetAvailableCodecs() As CodecInfo()
            Return New CodecInfo() {}
        End Function
    End Class

End Namespace

Namespace SharpAvi.Output

    Public Class AviVideoStream
        Friend ReadOnly Encoder As Codecs.IVideoEncoder
        Friend ReadOnly Frames As New List(Of (Offset As Long, Size As Integer, Key As Boolean))
        ''' <summary>
        ''' Encoded frames wait in this temporary file, which is deleted once disposed, and reach
        ''' the AVI file only at Close; SharpAvi itself writes each frame to the output file as it
        ''' is given.
        ''' </summary>
        Friend ReadOnly Data As FileStream = New FileStream(Path.GetTempFileName(), FileMode.Create, FileAccess.ReadWrite, FileShare.None, 65536, FileOptions.DeleteOnClose)
        Public ReadOnly Property Width As Integer
        Public ReadOnly Property Height As Integer

        Friend Sub New(encoder As Codecs.IVideoEncoder, width As Integer, height As Integer)
            Me.Encoder = encoder : _Width = width : _Height = height
        End Sub

        Public Sub WriteFrame(isKeyFrame As Boolean, frameData As Byte(), startIndex As Integer, count As Integer)
            Dim encoded = Encoder.EncodeFrame(frameData, startIndex)
            Frames.Add((Data.Position, encoded.Length, isKeyFrame))
            Data.Write(encoded, 0, encoded.Length)
        End Sub
    End Class

    Public Class AviWriter
        Private ReadOnly fileName As String
        Private stream As AviVideoStream
        Public Property FramesPerSecond As Decimal = 1
        Public Property EmitIndex1 As Boolean

        Public Sub New(fileName As String)
            Me.fileName = fileName
        End Sub

        Public Function AddEncodingVideoStream(encoder As Codecs.IVideoEncoder, Optional ownsEncoder As Boolean = True, Optional width As Integer = 1, Optional height As Integer = 1) As AviVideoStream
            ' A second call replaces the stream added before, whereas SharpAvi keeps every stream
            ' added and writes them all.
            stream = New AviVideoStream(encoder, width, height)
            Return stream
        End Function

        ''' <summary>Writes the file: RIFF 'AVI ' with hdrl (avih, strl: strh, strf), movi ('00db' chunks), idx1.</summary>
        Public Sub Close()
            Dim frames = If(stream?.Frames, New List(Of (Offset As Long, Size As Integer, Key As Boolean)))
            Dim w = If(stream?.Width, 0), h = If(stream?.Height, 0), bpp = If(stream?.Encoder.BitsPerPixel, 24)
            Dim maxSize = If(frames.Count = 0, 0, frames.Max(Function(f) f.Size))
            Dim rate = CInt(Decimal.Round(FramesPerSecond * 1000)), scale = 1000
            Dim moviSize = 4 + frames.Sum(Function(f) 8L + f.Size + (f.Size And 1))
            Using o As New BinaryWriter(File.Create(fileName))
                Dim cc = Sub(s As String) o.Write(Text.Encoding.ASCII.GetBytes(s))
                Dim hdrlSize = 4 + (8 + 56) + (8 + 4 + (8 + 56) + (8 + 40))
                ' Everything goes into one RIFF 'AVI ' chunk with no OpenDML index, so the whole
                ' file must fit this 32-bit size; SharpAvi writes OpenDML (AVI 2.0) files and adds
                ' idx1 only when EmitIndex1 is set.
                cc("RIFF") : o.Write(CInt(4 + (8 + hdrlSize) + (8 + moviSize) + If(EmitIndex1, 8 + 16 * frames.Count, 0))) : cc("AVI ")
                cc("LIST") : o.Write(hdrlSize) : cc("hdrl")
                cc("avih") : o.Write(56)
                For Each v In {CInt(1000000 * scale / rate), CInt(CLng(maxSize) * rate / scale), 0, If(EmitIndex1, &H10, 0), frames.Count, 0, 1, maxSize, w, h, 0, 0, 0, 0}
                    o.Write(v)
                Next
                cc("LIST") : o.Write(4 + (8 + 56) + (8 + 40)) : cc("strl")
                cc("strh") : o.Write(56) : cc("vids") : cc(If(stream?.Encoder.Codec, "DIB "))
                For Each v In {0, 0, 0, scale, rate, 0, frames.Count, maxSize, -1, 0}
                    o.Write(v)
                Next
                For Each v In {0S, 0S, CShort(w), CShort(h)}
                    o.Write(v)
                Next
                cc("strf") : o.Write(40)
                o.Write(40) : o.Write(w) : o.Write(h) : o.Write(1S) : o.Write(CShort(bpp))
                For Each v In {0, maxSize, 0, 0, 0, 0}
                    o.Write(v)
                Next
                cc("LIST") : o.Write(CInt(moviSize)) : cc("movi")
                Dim buffer(maxSize - 1) As Byte
                For Each f In frames
                    stream.Data.Position = f.Offset
                    stream.Data.Read(buffer, 0, f.Size)
                    cc("00db") : o.Write(f.Size) : o.Write(buffer, 0, f.Size)
                    If (f.Size And 1) = 1 Then o.Write(CByte(0))
                Next
                If EmitIndex1 Then
                    cc("idx1") : o.Write(16 * frames.Count)
                    Dim offset = 4
                    For Each f In frames
                        cc("00db") : o.Write(If(f.Key, &H10, 0)) : o.Write(offset) : o.Write(f.Size)
                        offset += 8 + f.Size + (f.Size And 1)
                    Next
                End If
            End Using
            stream?.Data.Dispose()
        End Sub
    End Class

End Namespace
