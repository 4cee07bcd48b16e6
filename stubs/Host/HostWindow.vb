' Plain stand-in of the CAD host: its window (an output pane and a command line) and the program's start,
' `Host.exe drawing-file project-file`.
Imports System.Drawing

Namespace Host

    Public Class HostWindow
        Inherits Form
        Public ReadOnly Shell As New Shell()
        Private ReadOnly pane As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9)}
        Private ReadOnly commandLine As New TextBox With {.Dock = DockStyle.Bottom}
        Private waiting As Boolean, answer As String

        Public Sub New()
            Text = "CAD host"
            ClientSize = New Size(760, 420)
            Controls.Add(pane)
            Controls.Add(commandLine)
            Shell.Output = Sub(s) pane.AppendText(s.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
            Shell.ReadLine = AddressOf Prompt
            Autodesk.AutoCAD.Windows.Window.Host = Me
            AddHandler commandLine.KeyDown, AddressOf OnKey
            AddHandler Shown, Sub() commandLine.Focus()
        End Sub

        ''' <summary>Enter: the line answers the prompt that waits, else it runs as a command.</summary>
        Private Sub OnKey(sender As Object, e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Return
            e.SuppressKeyPress = True
            Dim line = commandLine.Text
            commandLine.Clear()
            Shell.Say("> " & line)
            If waiting Then
                answer = line : waiting = False
            ElseIf line.Trim().Equals("exit", StringComparison.OrdinalIgnoreCase) Then
                Close()
            Else
                Shell.Run(line)
            End If
        End Sub

        ''' <summary>Shows the prompt and keeps the window running until a line is typed (Nothing when the window closes).</summary>
        Private Function Prompt(message As String) As String
            Shell.Write(message)
            If Not message.EndsWith(" ") Then Shell.Write(" ")
            waiting = True : answer = Nothing
            While waiting AndAlso Not IsDisposed AndAlso Visible
                Application.DoEvents()
                Threading.Thread.Sleep(15)
            End While
            waiting = False
            Return answer
        End Function

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            waiting = False
            Try
                Shell.Save()
            Catch ex As Exception
                MessageBox.Show("Saving failed: " & ex.Message, Text)
            End Try
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    Public Module Program
        <STAThread>
        Public Sub Main(args As String())
            If args.Length < 1 Then
                Console.Error.WriteLine("usage: Host.exe drawing-file [project-file]")
                Environment.Exit(2)
            End If
            Application.EnableVisualStyles()
            Dim w As New HostWindow()
            w.Shell.Open(args(0), If(args.Length > 1, args(1), Nothing))
            w.Shell.Say("Type a command (help lists them).")
            Application.Run(w)
        End Sub
    End Module

End Namespace
