' Holds shared drawing routines with no statements, a leader-and-text label whose drawing depends
' on a form's zoom level against a settings rate, and property classes describing a table with its
' column list.
Imports devDept.Eyeshot.Control.Labels
Imports devDept.Geometry
Imports devDept.Graphics

Public Class cogoPointDrawManager
    Public Shared Sub init(ByRef myVP As devDept.Eyeshot.Control.Design)
    End Sub

    Public Shared Sub updateAllPoints()
    End Sub

    Public Shared Sub updatePointDisplay(ByRef myVP As devDept.Eyeshot.Control.Design)
    End Sub

    Public Shared Sub updatePointContents()

    End Sub

End Class

Public Class cogoPointLabel
    Inherits LeaderAndText

    Public Sub New(x As Double, y As Double, z As Double, text As String, textFont As Font, textColor As Color, offset As Vector2D)
        MyBase.New(x, y, z, text, textFont, textColor, offset)
    End Sub

    ''' <summary>
    ''' The base draw runs only when the zoom level is strictly greater than LabelZoomRate, so equal
    ''' values hide the label: with a rate of 5, zoom 5 draws nothing and zoom 5.1 draws.
    ''' </summary>
    Public Overrides Sub Draw(renderContext As RenderContextBase)
        If formManager.frmStringTheory.curZoomLevel > SurveyStringManager.Settings.LabelZoomRate Then
            MyBase.Draw(renderContext)
        End If
    End Sub

End Class

Public Class TableDefinition
    Public Property _id As String
    Public Property TableName As String
    Public Property FieldValidatorFileName As String
    ''' <summary>
    ''' Each instance starts with its own empty list, so callers can add columns without creating it
    ''' first.
    ''' </summary>
    Public Property Columns As New List(Of ColumnDefinition)
End Class

Public Class ColumnDefinition
    Public Property ColumnName As String
    Public Property DataType As String
    Public Property Constraints As String
    Public Property FieldValidator As StringerAttributesFieldValidator
    Public Property DefaultValue As String
End Class
