''' <summary>
''' Holds an id and an AJEBIPCalculationType; it has no public members.
''' </summary>
Public Class AJEBIPCalculate
    Private _id As String
    Private _calculationType As AJEBIPCalculationType

    Private Sub setSourcePoint()

    End Sub
End Class
