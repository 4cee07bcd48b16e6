' Dialog for choosing a point style and file format, prefilled with the caller's defaults, that
' reports through the cancelled flag whether the apply button closed it.
Imports ardLibraries.modPublics

Public Class AJEBfrmCogoSelectStyle

    Private _defaultFileFormat As String
    Private _defaultStyle As String
    ''' <summary>
    ''' Starts True, so closing the form any other way than the apply button leaves it reported as
    ''' cancelled.
    ''' </summary>
    Public cancelled As Boolean = True
    Public Sub New(Optional defaultStyle As String = "", Optional defaultFileFormat As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _defaultFileFormat = defaultFileFormat
        _defaultStyle = defaultStyle
    End Sub

    Private Sub AJEBfrmCogoSelectStyle_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        BELVETECCogoPointUtilities.populatePointStyles(cboPointStyle)
        BELVETECCogoPointUtilities.populateFileFormats(cboFormat, True)
        ' The defaults are applied only after both lists are filled.
        cboPointStyle.Text = _defaultStyle
        cboFormat.Text = _defaultFileFormat
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' Clearing the flag before closing lets the caller read the selection once the dialog
        ' returns.
        cancelled = False
        Me.Close()
    End Sub
End Class
