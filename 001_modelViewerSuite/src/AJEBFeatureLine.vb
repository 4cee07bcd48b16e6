' Holds one feature line as a serializable record: a name, description, id and style, an ordered
' list of AJEBIP insertion points, a second list of extra vertical points, and a list of other
' feature lines that refer to this one. A new instance gets its Id from Utilities.generateGUID, so
' each constructed line carries a fresh identifier unless a caller overwrites Id. The list
' properties return the live lists rather than copies, so callers edit points in place and every
' holder of the same reference sees the change.
Imports ardLibraries
Imports LANTERIXApi


<Serializable()>
Public Class AJEBFeatureLine

    Private _name As String
    Private _description As String
    Private _id As String

    Private _style As AJEBFeaturelineStyle
    ''' <summary>
    ''' Created empty with the object, so Points is a usable list on a new instance and code can
    ''' call Add without a null check.
    ''' </summary>
    Private _points As List(Of AJEBIP) = New List(Of AJEBIP)

    Private _additionalVerticalPoints As List(Of AJEBIP) = New List(Of AJEBIP)

    ''' <summary>
    ''' Back-references to other AJEBFeatureLine objects; they are held as object references, unlike
    ''' the string ids that regions and projection lines use.
    ''' </summary>
    Private _featuresLinesWhoReferenceMe As List(Of AJEBFeatureLine) = New List(Of AJEBFeatureLine)

    ''' <summary>
    ''' Starts False; within this class only the NeedsToBeUpdated setter changes it.
    ''' </summary>
    Private _needsToBeUpdated As Boolean = False



    Private cadPoly As Autodesk.AutoCAD.DatabaseServices.Polyline


    Public Sub New()
        ' Goes through the Id property, whose setter stores the value unchanged, so the generated
        ' GUID is what Id returns until it is reassigned.
        Id = Utilities.generateGUID()
    End Sub

    Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
        End Set
    End Property
    Property Id As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    Property Style As AJEBFeaturelineStyle
        Get
            Return _style
        End Get
        Set(value As AJEBFeaturelineStyle)
            _style = value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the whole list reference; assigning Nothing makes later Points reads
    ''' return Nothing instead of an empty list.
    ''' </summary>
    Property Points As List(Of AJEBIP)
        Get
            Return _points
        End Get
        Set(value As List(Of AJEBIP))
            _points = value
        End Set
    End Property
    Property AdditionalVerticalPoints As List(Of AJEBIP)
        Get
            Return _additionalVerticalPoints
        End Get
        Set(value As List(Of AJEBIP))
            _additionalVerticalPoints = value
        End Set
    End Property
    Property FeaturesLinesWhoReferenceMe As List(Of AJEBFeatureLine)
        Get
            Return _featuresLinesWhoReferenceMe
        End Get
        Set(value As List(Of AJEBFeatureLine))
            _featuresLinesWhoReferenceMe = value
        End Set
    End Property

    Property NeedsToBeUpdated As Boolean
        Get
            Return _needsToBeUpdated
        End Get
        Set(value As Boolean)
            _needsToBeUpdated = value
        End Set
    End Property

    Private Sub updateGeom()

    End Sub
    Public Sub update()
    End Sub
    Public Sub draw()
    End Sub
    Public Function returnPoint() As AJEBGeom.point

    End Function
    Public Sub addIP()
    End Sub
    Public Sub deleteIP()
    End Sub
    Public Sub moveToGroup()
    End Sub
    Public Sub delete()
    End Sub
End Class
