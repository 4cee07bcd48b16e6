Imports System.Windows.Forms

''' <summary>
''' Answers the modal dialogs a handler opens while the test waits on it: each dialog that shows
''' takes the next answer (or is closed when none is left) and its title goes to Titles.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents poll As New Timer With {.Interval = 100}
    Public ReadOnly Titles As New List(Of String)

    Public Sub New(ParamArray answers As Action(Of Form)())
        For Each a In answers
            Me.answers.Enqueue(a)
        Next
        poll.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles poll.Tick
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not answered.Contains(x)).ToList()
            answered.Add(f)
            Titles.Add(f.Text)
            If answers.Count > 0 Then answers.Dequeue()(f) Else f.Close()
        Next
    End Sub

    ''' <summary>Presses the dialog's button with this caption.</summary>
    Public Shared Function Press(caption As String) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button).First(Function(b) b.Text = caption).PerformClick()
    End Function

    ''' <summary>Types a path into a file dialog and accepts it.</summary>
    Public Shared Function FileName(path As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        poll.Dispose()
    End Sub
End Class
