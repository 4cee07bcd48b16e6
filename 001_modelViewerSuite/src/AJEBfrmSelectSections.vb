' Dialog that builds a list of chainages for one named string: when OK is pressed it fills
' sectionData either from the string's own chainages or from the key list picked in the combo box,
' then closes.
Imports ardLibraries
Public Class AJEBfrmSelectSections
    ''' <summary>
    ''' Only CalculateSections assigns this, so it stays empty unless OK was pressed.
    ''' </summary>
    Public sectionData As List(Of Double) = New List(Of Double)
    Private stringName As String
    Public Sub New(ByVal stringName As String)

        ' This call is required by the designer.
        InitializeComponent()

        Me.stringName = stringName

        'initialize combo boxes
        BELVETECUtilities.addChainageListToCombo(stringName, cboSectionList)


    End Sub
    Private Sub CalculateSections()

        'get section data from string
        If rdoUseStringSections.Checked Then
            sectionData = LANTERIXApi.Strings.returnChainageList(stringName)
        Else
            Call fixupdrawingdata()
            ' The combo text chooses which chainage key list is loaded.
            Dim ckl As clsChainageKeyList1 = BELVETECUtilities.getChainageList(stringName, cboSectionList.Text)
            ckl.read()
            sectionData = ckl.returnChainages()
        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Runs before Close so the caller can read sectionData afterwards.
        Call CalculateSections()
        Me.Close()
    End Sub

    Private Sub AJEBfrmSelectSections_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
