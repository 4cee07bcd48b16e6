Imports System.Windows.Forms

' Test helper: answers the message boxes and modal dialogs that a job shows, so that a test never waits
' for a user. While it is alive, every modal window (a MessageBox too) is recorded by its caption and
' closed with the answer.
Public Class ModalGuard
    Implements IDisposable

    Private WithEvents ticker As New Timer With {.Interval = 100}
    Public ReadOnly Property Captions As New List(Of String)
    Public Property Answer As DialogResult

    Public Sub New(Optional answer As DialogResult = DialogResult.OK)
        Me.Answer = answer
        ticker.Start()
    End Sub

    Private Sub ticker_Tick(sender As Object, e As EventArgs) Handles ticker.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
            Captions.Add(f.Text)
            f.DialogResult = Answer
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub

End Class
