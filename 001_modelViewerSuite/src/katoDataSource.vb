Imports devDept.Geometry
''' <summary>
''' Geometry group data source
''' </summary>
''' <remarks></remarks>
Public Class katoGeometryGroupDataSource
    ''' <summary>
    ''' Type of data
    ''' </summary>
    ''' <remarks></remarks>
    Public type As jalvotecEnums.geometryGroupDataType

    ''' <summary>
    ''' What is the data file extension
    ''' </summary>
    ''' <remarks></remarks>
    Public extension As String


    ''' <summary>
    ''' What is the name to display
    ''' </summary>
    ''' <remarks></remarks>
    Public displayName As String


    ''' <summary>
    ''' Describes one loadable geometry group format by its type, file extension and display name.
    ''' </summary>
    Public Sub New(_type As jalvotecEnums.geometryGroupDataType, _extension As String, _displayName As String)
        type = _type
        extension = _extension
        displayName = _displayName
    End Sub
End Class

''' <summary>
''' Surface data source
''' </summary>
''' <remarks></remarks>
Public Class katoSurfaceDataSource
    ''' <summary>
    ''' Type of data
    ''' </summary>
    ''' <remarks></remarks>
    Public type As jalvotecEnums.surfaceDataType

    ''' <summary>
    ''' What is the data file extension
    ''' </summary>
    ''' <remarks></remarks>
    Public extension As String


    ''' <summary>
    ''' What is the name to display
    ''' </summary>
    ''' <remarks></remarks>
    Public displayName As String


    Public Sub New(_type As jalvotecEnums.surfaceDisplayType, _extension As String, _displayName As String)
        type = _type
        extension = _extension
        displayName = _displayName
    End Sub

    ''' <summary>
    ''' Tags a viewer entity with GUID and type strings, a flag for coloured triangles and a time
    ''' stamp index.
    ''' </summary>
    <Serializable()> Public Structure KatoObjectType
        Public GUID As String
        Public type As String
        Public colourTriangles As Boolean
        Public timeStampIndex As Integer

        ''' <summary>
        ''' When the optional arguments are omitted, colourTriangles is False and timeStampIndex is
        ''' -1.
        ''' </summary>
        Public Sub New(GUID As String, type As String, Optional colourTriangles As Boolean = False, Optional timeStampIndex As Integer = -1)
            Me.timeStampIndex = timeStampIndex
            Me.GUID = GUID
            Me.type = type
            Me.colourTriangles = colourTriangles
        End Sub
    End Structure
End Class
