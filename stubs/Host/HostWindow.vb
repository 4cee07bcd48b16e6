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
            AddHandler EnabledChanged, AddressOf KeepCommandLine
        End Sub

        ''' <summary>A plug-in's modal dialog or message box disables the other windows (under Mono the native window
        ''' too, so that a line typed for the command line reaches the box, and Mono's message box throws on an "i" it
        ''' has no Ignore button for, which ended the host): the window is enabled again at once, so that its command
        ''' line takes what is typed while the dialog waits.</summary>
        Private Sub KeepCommandLine(sender As Object, e As EventArgs)
            If Enabled OrElse IsDisposed OrElse Not IsHandleCreated Then Return
            Dim native = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")?.GetMethod("EnableWindow", BindingFlags.NonPublic Or BindingFlags.Static)
            BeginInvoke(New Action(Sub()
                                       Enabled = True
                                       native?.Invoke(Nothing, {Handle, True})
                                   End Sub))
        End Sub

        ''' <summary>Enter: the line answers the prompt that waits, is refused while a plug-in's dialog waits, else it runs as a command.</summary>
        Private Sub OnKey(sender As Object, e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Return
            e.SuppressKeyPress = True
            Dim line = commandLine.Text
            commandLine.Clear()
            Shell.Say("> " & line)
            If waiting Then
                answer = line : waiting = False
            ElseIf Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal AndAlso f.Visible) Then
                Shell.Say("*Refused: a dialog box waits; answer it first*")
            ElseIf line.Trim().Equals("exit", StringComparison.OrdinalIgnoreCase) Then
                Close()
            Else
                BeginInvoke(New Action(Sub() Shell.Run(line)))   ' after this key event, so a box it opens gets no stray key
            End If
        End Sub

        ''' <summary>Shows the prompt and keeps the window running until a line is typed (Nothing when the window closes).</summary>
        Private Function Prompt(message As String) As String
            Shell.Write(message)
            If Not message.EndsWith(" ") Then Shell.Write(" ")
            waiting = True : answer = Nothing
            ' As a CAD host does, the prompt gives the command line the keys: else the first line typed goes to the
            ' plug-in's window that asked (a drop-down item's form that hid itself, a dialog) and is lost.
            commandLine.Focus()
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
            ' The machine's programs that the plug-in starts (cmd.exe and the programs run through it) are the stand-ins beside the host.
            Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
            Dim w As New HostWindow()
            ' An exception from a plug-in form's event is reported in the output pane; the host goes on.
            AddHandler Application.ThreadException, Sub(s, e) w.Shell.Report("A form's event", e.Exception)
            w.Shell.Open(args(0), If(args.Length > 1, args(1), Nothing))
            w.Shell.Say("Type a command (help lists them).")
            Application.Run(w)
        End Sub
    End Module

End Namespace
