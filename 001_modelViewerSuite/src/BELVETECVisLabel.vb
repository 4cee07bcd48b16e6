''' <summary>
''' Describes one label placed at an X, Y, Z point, with prefix and suffix text, a new-line flag, a
''' surface name, an offset, a type and six free-form property strings. Each new label starts with a
''' style built from empty names and zero values. GenerateGUID returns a fresh GUID as a string.
''' </summary>
Public Class BELVETECVisLabel
    Public ID As String
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public Prefix As String
    Public Suffix As String
    Public NewLine As Boolean
    Public Surface As String
    Public Offset As Double
    Public LabelStyle As New BELVETECVisLabelStyle("", "", 0, "", 0, 0, 0, False, 0, 0, 0, 0)
    Public Type As String
    Public Prop1 As String
    Public Prop2 As String
    Public Prop3 As String
    Public Prop4 As String
    Public Prop5 As String
    Public Prop6 As String

    Private Function GenerateGUID() As String
        Dim myGuid As String = Guid.NewGuid.ToString()

        Return myGuid
    End Function

End Class
