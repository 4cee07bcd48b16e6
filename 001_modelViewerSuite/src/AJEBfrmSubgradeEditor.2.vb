Partial Public Class AJEBfrmSubgradeEditor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' A class-level Dim is Private. Its initializer runs before the constructor body, so the flag
    ''' is already True while InitializeComponent builds the ribbon and its controls.
    ''' </summary>
    Dim loading As Boolean = True
End Class
