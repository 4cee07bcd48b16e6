' Adds a radio button to this Windows Forms form, declared here as one part of a partial class.
Partial Public Class AJEBfrmVisToggleDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods handle this button's events through Handles clauses.
    ''' </summary>
    Friend WithEvents rdoJalvotecSurfaceEngine As RadioButton
End Class
