''' <summary>
''' Holds the user's choices for one conversion and is built directly from the conversion form. Each
''' enum is filled from a combo box's SelectedIndex, so each combo's item order must match the
''' enum's declared order.
''' </summary>
Public Class BELVETECCogoPointConversionStyle
    'This class describes the settings for a conversion of cad points to cogo points

    Public Enum objectType
        ''' <summary>
        ''' Values 0–3 match the item positions in the form's object-type combo.
        ''' </summary>
        text = 0
        mText = 1
        blockReference = 2
        point = 3
    End Enum

    ''' <summary>
    ''' Members take values 0–3 in declared order, which the elevation combo's item indices must
    ''' follow.
    ''' </summary>
    Public Enum elevationType
        objectZ
        textContents
        attribute
        findNearestText
    End Enum

    ''' <summary>
    ''' Members take values 0–3 in declared order, which the description combo's item indices must
    ''' follow.
    ''' </summary>
    Public Enum descriptionType
        text
        attribute
        useDefault
        findNearestText
    End Enum

    Public Property Layer As String

    Public Property ConversionObject As objectType

    Public Property Elevation As elevationType

    Public Property ElevationAttribute As String

    Public Property Description As descriptionType

    Public Property DescriptionAttribute As String

    Public Property DefaultDescription As String

    Public Property DefaultPointStyle As String

    Public Property DefaultCodeSet As String

    ''' <summary>
    ''' These two layer names feed the nearest-text search for point objects.
    ''' </summary>
    Public Property ElevationTextLayer As String

    Public Property DescriptionTextLayer As String

    Public Sub New(curForm As AJEBfrmCADToCogoPoint)
        Layer = curForm.cboLayers.Text
        ' The SelectedIndex integer is converted implicitly to the enum value. An index of -1,
        ' meaning nothing is selected, would produce a value outside the declared members.
        ConversionObject = curForm.cboObjectType.SelectedIndex
        Elevation = curForm.cboElevation.SelectedIndex
        ElevationAttribute = curForm.txtElevationAttribute.Text
        Description = curForm.cboDescription.SelectedIndex
        DescriptionAttribute = curForm.txtDescriptionAttribute.Text
        DefaultDescription = curForm.txtDefaultDescription.Text
        DefaultCodeSet = curForm.cboCodeStyleTables.Text
        DefaultPointStyle = curForm.cboDefaultPointStyle.Text
        ElevationTextLayer = curForm.cboElevationTextLayer.Text
        DescriptionTextLayer = curForm.cboDescriptionTextLayer.Text

    End Sub
End Class
