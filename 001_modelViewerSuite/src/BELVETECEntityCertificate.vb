''' <summary>
''' Carries an entity's identity, meaning its GUID, type, parent string and region top/bottom flags;
''' session code finds drawn entities by matching this GUID.
''' </summary>
Public Class BELVETECEntityCertificate
    Public Sub New(guid As String, type As BELVETECSubEnums.entityType, parentString As String)
        _guid = guid
        _type = type
        _parentString = parentString
    End Sub

    Property Type As BELVETECSubEnums.entityType
    Property IsBottomOfRegion As Boolean = False
    Property IsTopOfRegion As Boolean = False
    Property Guid As String
    Property ParentString As String


End Class
