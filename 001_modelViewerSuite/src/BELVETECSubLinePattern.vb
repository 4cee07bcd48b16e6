' Holds a named dash pattern made of a solid flag and pen-up and pen-down lengths, and copies
' those values to and from the pattern controls on the styles manager form.
Imports devDept.Eyeshot.Entities

<Serializable()>
Public Class BELVETECSubLinePattern
    Private _name As String
    Private _penUpLength As Double
    Private _penDownLength As Double
    Private _isSolid As Boolean = True
    ''' <summary>
    ''' The constructor does not assign this, so it stays Nothing unless set through the property.
    ''' </summary>
    Private _GUID As String

    Public Sub New(name As String,
                   penUpLength As Double, penDownLength As Double, isSolid As Boolean)
        _name = name
        _penUpLength = penUpLength
        _penDownLength = penDownLength
        _isSolid = isSolid
    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property PenUpLength() As Double
        Get
            Return _penUpLength
        End Get
        Set(value As Double)
            _penUpLength = value
        End Set
    End Property

    Public Property PenDownLength() As Double
        Get
            Return _penDownLength
        End Get
        Set(value As Double)
            _penDownLength = value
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

    Public Property IsSolid() As Boolean
        Get
            Return _isSolid
        End Get
        Set(value As Boolean)
            _isSolid = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the pattern into the form. The two pen length boxes and their labels are disabled for
    ''' a solid pattern and enabled otherwise.
    ''' </summary>
    Public Sub SetToForm(ByRef curForm As AJEBfrmSubStylesManager)
        curForm.cboLinePatterns.Text = Name
        curForm.chkIsSolid.Checked = IsSolid
        curForm.txtPenUpLength.Text = PenUpLength
        curForm.txtPenDownLength.Text = PenDownLength
        If IsSolid = True Then
            curForm.lblPenDownLength.Enabled = False
            curForm.txtPenDownLength.Enabled = False
            curForm.lblPenUpLength.Enabled = False
            curForm.txtPenUpLength.Enabled = False
        Else
            curForm.lblPenDownLength.Enabled = True
            curForm.txtPenDownLength.Enabled = True
            curForm.lblPenUpLength.Enabled = True
            curForm.txtPenUpLength.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the pattern back from the form. The name and solid flag are always taken. Each length
    ''' is taken only when its text passes IsNumeric, so a box holding abc leaves the previous
    ''' length unchanged.
    ''' </summary>
    Public Sub SetFromForm(ByRef curForm As AJEBfrmSubStylesManager)
        Name = curForm.cboLinePatterns.Text
        IsSolid = curForm.chkIsSolid.Checked
        If IsNumeric(curForm.txtPenUpLength.Text) Then PenUpLength = curForm.txtPenUpLength.Text
        If IsNumeric(curForm.txtPenDownLength.Text) Then PenDownLength = curForm.txtPenDownLength.Text
    End Sub
End Class
