''' <summary>
''' Holds a chainage and its text contents, both kept as plain strings.
''' </summary>
Public Class BELVETECVisDesignDataLabel
    Public Chainage As String
    Public Contents As String

End Class
