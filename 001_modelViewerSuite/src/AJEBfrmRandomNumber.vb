''' <summary>
''' Asks for the range a random size is drawn from; opens with the current bounds.
''' </summary>
Public Class AJEBfrmRandomNumber
    Inherits Form

    Friend txtMinimum As New TextBox
    Friend txtMaximum As New TextBox

    Public Sub New(minimum As Double, maximum As Double)
        Dim table = dialogTable(Me, "Random Number Range")
        dialogRow(table, "Minimum", txtMinimum).Text = minimum
        dialogRow(table, "Maximum", txtMaximum).Text = maximum
        dialogButtons(Me, table)
    End Sub
End Class
