Public Class BELVETECPointFilter
    ''' <summary>
    ''' If true, only include points that meet the point filter. If false, include points excluding the point filter.
    ''' </summary>
    Public isInclude As Boolean = True
    ''' <summary>
    ''' Starts empty, so a new filter holds no conditions until entries are added.
    ''' </summary>
    Public entries As New List(Of BELVETECPointFilterEntry)
End Class

Public Class BELVETECPointFilterEntry
    Public propertyName As String
    Public type As String
    Public value1 As String
    Public value2 As String

    Public Sub New(propertyName As String, type As String, value1 As String, value2 As String)
        Me.propertyName = propertyName
        Me.type = type
        Me.value1 = value1
        Me.value2 = value2
    End Sub


    ''' <summary>
    ''' Leaves all four fields as Nothing until they are set.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
