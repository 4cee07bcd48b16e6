' Plain stand-in, on this machine, of the FTP server that part 001's ML data collection uploads its files to (it
' can't be had here). A receiver on 127.0.0.1 answers only what an FtpWebRequest upload sends: any user name and
' password log in, the folder can be asked and changed, PASV opens the data connection, and STOR stores the file
' under the receiver's folder at the path it was sent to. Nothing is listed, sent back or deleted.
' Start: FtpReceiver.exe [--port 2121] [--folder received]
' Part 001 is pointed at it by the setting ML_UPLOAD_ADDRESS (an environment variable: ftp://127.0.0.1:2121).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Namespace FtpReceiver

    ''' <summary>The receiver: make it, upload to Address, Dispose it to stop.</summary>
    Public Class Server
        Implements IDisposable
        Private ReadOnly listener As TcpListener
        Public ReadOnly Property Address As String
        Public ReadOnly Property Folder As String

        ''' <summary>Listens on the port (0: any free one) and stores what it receives under folder.</summary>
        Public Sub New(port As Integer, folder As String)
            _Folder = Path.GetFullPath(folder)
            Directory.CreateDirectory(_Folder)
            listener = New TcpListener(IPAddress.Loopback, port)
            listener.Start()
            _Address = "ftp://127.0.0.1:" & DirectCast(listener.LocalEndpoint, IPEndPoint).Port
            listener.BeginAcceptTcpClient(AddressOf Accept, Nothing)
        End Sub

        Private Sub Accept(result As IAsyncResult)
            Dim client As TcpClient
            Try
                client = listener.EndAcceptTcpClient(result)
                listener.BeginAcceptTcpClient(AddressOf Accept, Nothing)
            Catch ex As Exception
                Return ' stopped
            End Try
            Call New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}.Start()
        End Sub

        ''' <summary>One control connection, its commands answered in turn until QUIT or the client goes.</summary>
        Private Sub Serve(client As TcpClient)
            Dim passive As TcpListener = Nothing, current = "/"
            Try
                Using control = client.GetStream(), reader As New StreamReader(control, Encoding.ASCII), writer As New StreamWriter(control, Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                    writer.WriteLine("220 FTP receiver ready")
                    Do
                        Dim line = reader.ReadLine()
                        If line Is Nothing Then Exit Do
                        Dim space = line.IndexOf(" "c)
                        Dim command = If(space < 0, line, line.Substring(0, space)).ToUpperInvariant(), arg = If(space < 0, "", line.Substring(space + 1))
                        Select Case command
                            Case "USER" : writer.WriteLine("331 Password required")
                            Case "PASS" : writer.WriteLine("230 Logged in")
                            Case "PWD" : writer.WriteLine("257 """ & current & """ is the current folder")
                            Case "CWD" : current = Resolve(current, arg) : writer.WriteLine("250 Folder changed to " & current)
                            Case "TYPE", "OPTS", "NOOP" : writer.WriteLine("200 OK")
                            Case "PASV"
                                passive = New TcpListener(IPAddress.Loopback, 0)
                                passive.Start()
                                Dim port = DirectCast(passive.LocalEndpoint, IPEndPoint).Port
                                writer.WriteLine(String.Format("227 Entering Passive Mode (127,0,0,1,{0},{1})", port \ 256, port Mod 256))
                            Case "STOR"
                                If passive Is Nothing Then writer.WriteLine("425 Use PASV first") : Continue Do
                                Dim target = Path.Combine(Folder, Resolve(current, arg).TrimStart("/"c).Replace("/"c, Path.DirectorySeparatorChar))
                                Directory.CreateDirectory(Path.GetDirectoryName(target))
                                writer.WriteLine("150 Ready to receive " & arg)
                                Using data = passive.AcceptTcpClient(), file = IO.File.Create(target)
                                    data.GetStream().CopyTo(file)
                                End Using
                                passive.Stop() : passive = Nothing
                                writer.WriteLine("226 Received " & arg)
                            Case "QUIT" : writer.WriteLine("221 Goodbye") : Exit Do
                            Case Else : writer.WriteLine("502 Not served here: " & command)
                        End Select
                    Loop
                End Using
            Catch ex As IOException
                ' the client went away
            Finally
                passive?.Stop()
                client.Close()
            End Try
        End Sub

        ''' <summary>A path against the current folder; "." and ".." segments are dropped, so it stays under the root.</summary>
        Private Shared Function Resolve(current As String, path As String) As String
            Dim parts = If(path.StartsWith("/"), path, current & "/" & path).Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Return "/" & String.Join("/", parts.Where(Function(p) p <> "." AndAlso p <> ".."))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Stop()
        End Sub
    End Class

    Module Program
        Sub Main(args As String())
            Dim arg = Function(name As String) As String
                          Dim i = Array.IndexOf(args, name)
                          Return If(i >= 0 AndAlso i + 1 < args.Length, args(i + 1), Nothing)
                      End Function
            Using s As New Server(CInt(If(arg("--port"), "2121")), If(arg("--folder"), "received"))
                Console.WriteLine("FTP receiver at " & s.Address & ", storing under " & s.Folder & " (Ctrl+C ends it)")
                Threading.Thread.Sleep(Threading.Timeout.Infinite)
            End Using
        End Sub
    End Module

End Namespace
