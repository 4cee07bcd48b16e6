''' <summary>
''' The project's default code sets, string sets, styles, point group and projection, read and
''' written by mellavikProjectStylesDefault.SetToForm and SetFromForm. OK saves them to
''' Connect\styleDefaults2.dat, where the COGO forms read them.
''' </summary>
Public Class AJEBfrmCodeStringDefaults
    Inherits Form

    Friend cboAlphaCodeSet As New ComboBox
    Friend cboAlphaStringSet As New ComboBox
    Friend cboAlphaDefaultStyle As New ComboBox
    Friend cboNumericCodeSet As New ComboBox
    Friend cboNumericStringSet As New ComboBox
    Friend cboNumericDefaultStyle As New ComboBox
    Friend cboDefaultPointGroup As New ComboBox
    Friend cboDefaultProjectionCategory As New ComboBox
    Friend cboDefaultProjectionSystem As New ComboBox

    Public Sub New()
        Dim table = dialogTable(Me, "Code and String Defaults")
        dialogRow(table, "Alphanumeric code set", cboAlphaCodeSet)
        dialogRow(table, "Alphanumeric string set", cboAlphaStringSet)
        dialogRow(table, "Alphanumeric default style", cboAlphaDefaultStyle)
        dialogRow(table, "Numeric code set", cboNumericCodeSet)
        dialogRow(table, "Numeric string set", cboNumericStringSet)
        dialogRow(table, "Numeric default style", cboNumericDefaultStyle)
        dialogRow(table, "Default point group", cboDefaultPointGroup)
        dialogRow(table, "Projection category", cboDefaultProjectionCategory)
        dialogRow(table, "Projection system", cboDefaultProjectionSystem)
        dialogButtons(Me, table)
    End Sub

    ''' <summary>
    ''' Built once per form from the common folder, so the read on Load and the write on OK use the
    ''' same file.
    ''' </summary>
    Private ReadOnly defaultsFile As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat"

    ''' <summary>
    ''' The combos are filled before the saved defaults are applied, so SetToForm finds the listed
    ''' values already in place. Each pair of alphanumeric and numeric combos is filled from the
    ''' same source.
    ''' </summary>
    Private Sub AJEBfrmCodeStringDefaults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each combo In {cboAlphaCodeSet, cboNumericCodeSet}
            BELVETECCogoPointUtilities.populateCodeSets(combo)
        Next
        For Each combo In {cboAlphaStringSet, cboNumericStringSet}
            BELVETECCogoPointUtilities.populateSurveyStringSets(combo)
        Next
        For Each combo In {cboAlphaDefaultStyle, cboNumericDefaultStyle}
            BELVETECCogoPointUtilities.populatePointStyles(combo)
        Next
        BELVETECCogoPointUtilities.populatePointGroups(cboDefaultPointGroup)
        mellavikProjectStylesDefaultsIO.read(defaultsFile).SetToForm(Me)
        ' AcceptButton is the OK button that dialogButtons made in the constructor; the cast
        ' depends on that call. saveDefaults runs on the click, before the button's OK result
        ' closes the form.
        AddHandler DirectCast(AcceptButton, Button).Click, AddressOf saveDefaults
    End Sub

    ''' <summary>
    ''' A new defaults object is filled only from what SetFromForm reads off the form. It is written
    ''' to the same file that Load read, and the form is closed straight after the write.
    ''' </summary>
    Private Sub saveDefaults(sender As Object, e As EventArgs)
        Dim defaults As New mellavikProjectStylesDefault
        defaults.SetFromForm(Me)
        mellavikProjectStylesDefaultsIO.write(defaultsFile, defaults)
        Close()
    End Sub
End Class
