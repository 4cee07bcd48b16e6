Partial Public Class AJEBfrmSubgradeEditor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Public: the style classes set it while they fill the form. Its initializer runs before the constructor body, so the flag
    ''' is already True while InitializeComponent builds the ribbon and its controls.
    ''' </summary>
    Public loading As Boolean = True
End Class
