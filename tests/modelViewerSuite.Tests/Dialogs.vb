Imports System.IO
Imports System.Windows.Forms

' Test helper: answers the modal windows that a job shows, so that a test never waits for a user. While it is
' alive, each modal window is recorded by its caption when it shows and answered on the next tick, once it has
' settled: a window of a type that Working or Also names is worked by the test's action (its fields filled, its
' button clicked); a file dialog takes the next queued text as its file name (and the file type of its extension);
' an input box takes the next queued text (Keep leaves its own) and OK; any other window (a message box, a dialog
' form) gets Answer.
Public Class Dialogs
    Implements IDisposable

    Private WithEvents ticker As New Timer With {.Interval = 50}
    Private ReadOnly texts As Queue(Of String)
    Private ReadOnly seen As New HashSet(Of Form), worked As New HashSet(Of Form)
    Private ReadOnly acts As New List(Of Func(Of Form, Boolean))
    Public ReadOnly Property Captions As New List(Of String)
    Public Property Answer As DialogResult
    ''' <summary>The queued text that leaves an input box's own text as it is.</summary>
    Public Const Keep As String = Nothing

    Public Sub New(ParamArray texts As String())
        Me.New(DialogResult.OK, texts)
    End Sub

    Public Sub New(answer As DialogResult, ParamArray texts As String())
        Me.Answer = answer
        Me.texts = New Queue(Of String)(texts)
        ' Mono's file dialog starts in the desktop folder and refuses to save while it is missing.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        ticker.Start()
    End Sub

    ''' <summary>Answers as above, and hands each modal window of type T to work.</summary>
    Public Shared Function Working(Of T As Form)(work As Action(Of T), ParamArray texts As String()) As Dialogs
        Return New Dialogs(texts).Also(work)
    End Function

    ''' <summary>Hands each modal window of type T to work too.</summary>
    Public Function Also(Of T As Form)(work As Action(Of T)) As Dialogs
        acts.Add(Function(f)
                     If Not TypeOf f Is T Then Return False
                     work(DirectCast(f, T))
                     Return True
                 End Function)
        Return Me
    End Function

    Private Shared Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Private Sub ticker_Tick(sender As Object, e As EventArgs) Handles ticker.Tick
        Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
        ' A form shown again (a dialog kept and reopened) is answered again.
        seen.RemoveWhere(Function(x) Not open.Contains(x))
        worked.RemoveWhere(Function(x) Not open.Contains(x))
        For Each f In open
            If seen.Add(f) Then
                Captions.Add(f.Text)
                ' A dialog kept and shown again at once (no tick between, as a colour dialog picked twice) is answered again.
                AddHandler f.VisibleChanged, Sub(s, a) If Not f.Visible Then seen.Remove(f) : worked.Remove(f)
                Continue For
            End If
            If Not worked.Add(f) Then Continue For
            ' Worked after this tick returns, so that a window the work opens is answered too.
            f.BeginInvoke(New Action(Sub() Work(f)))
        Next
    End Sub

    Private Sub Work(f As Form)
        If acts.Any(Function(a) a(f)) Then Return
        Dim controls = All(f).ToList()
        Dim go = controls.OfType(Of Button).FirstOrDefault(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", "")))
        Dim box = controls.OfType(Of TextBox).FirstOrDefault(Function(t) t.Visible AndAlso Not t.ReadOnly)
        If go IsNot Nothing AndAlso texts.Count > 0 Then
            Dim file = texts.Dequeue()
            Dim type = "." & Path.GetExtension(file).TrimStart("."c).ToLowerInvariant()
            For Each types In controls.OfType(Of ComboBox).Where(Function(c) c.DropDownStyle = ComboBoxStyle.DropDownList)
                Dim index = types.Items.Cast(Of Object).ToList().FindIndex(Function(i) type.Length > 1 AndAlso Text.RegularExpressions.Regex.IsMatch(Convert.ToString(i).ToLowerInvariant(), Text.RegularExpressions.Regex.Escape(type) & "\b"))
                If index >= 0 Then types.SelectedIndex = index
            Next
            controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
            go.PerformClick()
        ElseIf box IsNot Nothing AndAlso texts.Count > 0 Then
            Dim typed = texts.Dequeue()
            If typed IsNot Keep Then box.Text = typed
            f.DialogResult = DialogResult.OK
        Else
            f.DialogResult = Answer
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub

End Class
