''' <summary>
''' Asks for the chainage range of a string that a region edit is applied over; both ends start
''' at the chainage of the edited section.
''' </summary>
Public Class AJEBfrmApplyOverChainageRange
    Inherits Form

    Friend txtStartChainage As New TextBox
    Friend txtEndChainage As New TextBox

    Public Sub New(stringName As String, chainage As String)
        Dim table = dialogTable(Me, "Apply Over Chainage Range - " & stringName)
        dialogRow(table, "Start chainage", txtStartChainage).Text = chainage
        dialogRow(table, "End chainage", txtEndChainage).Text = chainage
        dialogButtons(Me, table, "Apply")
    End Sub
End Class
