''' <summary>
''' Groups feature lines under one name, id and shared style.
''' </summary>
Public Class AJEBFeatureLineGroup

    Private _name As String
    Private _id As String
    Private _style As AJEBFeaturelineStyle
    Private _featureLines As List(Of AJEBFeatureLine)

    Public Sub New()
    End Sub
End Class
