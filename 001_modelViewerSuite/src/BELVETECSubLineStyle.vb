' Describes a named line style of colour, weight and dash pattern. The style is filled from and
' shown on the styles manager form, with its pattern looked up by name in the form's style
' collection. StyleLinearPath applies the style to an Eyeshot LinearPath.
Imports devDept.Eyeshot.Entities

<Serializable()>
Public Class BELVETECSubLineStyle
    Private _name As String
    ''' <summary>
    ''' Colour is kept as three separate channel values, and alpha is not stored.
    ''' </summary>
    Private _r, _g, _b As Integer
    Private _lineWeight As Double = 1 ' default
    Private _pattern As BELVETECSubLinePattern
    Private _GUID As String

    ''' <summary>
    ''' Fills the whole style from the form's current control values.
    ''' </summary>
    Public Sub New(ByRef curForm As AJEBfrmSubStylesManager)
        SetFromForm(curForm)
    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property Color() As Color
        Get
            ' Always rebuilds an opaque colour. A colour stored with alpha 128 and RGB 10, 20, 30
            ' comes back with alpha 255 and the same RGB.
            Return Color.FromArgb(_r, _g, _b)
        End Get
        Set(value As Color)
            _r = value.R
            _g = value.G
            _b = value.B
        End Set
    End Property

    Public Property Pattern() As BELVETECSubLinePattern
        Get
            Return _pattern
        End Get
        Set(value As BELVETECSubLinePattern)
            _pattern = value
        End Set
    End Property

    Public Property LineWeight() As Double
        Get
            Return _lineWeight
        End Get
        Set(value As Double)
            _lineWeight = value
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return _GUID
        End Get
        Set(value As String)
            _GUID = value
        End Set
    End Property

    Public Sub SetToForm(ByRef curForm As AJEBfrmSubStylesManager)
        curForm.cboLineStyles.Text = Name
        If Pattern IsNot Nothing Then curForm.cboLinePatternSelect.Text = Pattern.Name
        curForm.txtLineWeight.Text = LineWeight
        curForm.btnLineStyleColour.BackColor = Color
    End Sub

    Public Sub SetFromForm(ByRef curForm As AJEBfrmSubStylesManager)
        Name = curForm.cboLineStyles.Text
        Pattern = curForm.subStyles.GetLinePattern(curForm.cboLinePatternSelect.Text)
        ' Weight changes only when the text passes IsNumeric; otherwise the previous value, or the
        ' default of 1, stays.
        If IsNumeric(curForm.txtLineWeight.Text) Then LineWeight = curForm.txtLineWeight.Text
        Color = curForm.btnLineStyleColour.BackColor
    End Sub

    Public Sub StyleLinearPath(ByRef curLP As LinearPath)
        curLP.LineWeightMethod = colorMethodType.byLayer
        curLP.LineWeight = LineWeight
        curLP.ColorMethod = colorMethodType.byLayer
        curLP.Color = Color

        ' Pattern is dereferenced here without a check, unlike in SetToForm. A solid pattern
        ' leaves the path's line type settings as they were.
        If Pattern.IsSolid = False Then
            curLP.LineTypeMethod = colorMethodType.byLayer
            curLP.LineTypeName = Pattern.Name
        End If

    End Sub
End Class
