''' <summary>
''' The cross-section design editor opened on the subgrade variations of one string, at its first
''' section.
''' </summary>
Public Class AJEBfrmSubgradeVariationEditor
    Inherits AJEBfrmCrossSectionDesign

    Public Sub New(stringName As String)
        MyBase.New(stringName, LANTERIXApi.Strings.returnChainageList(stringName).DefaultIfEmpty(0).First)
        Text = "Subgrade Variation Editor - " & stringName
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        setupAndDisplaySubgradeVariation()
    End Sub
End Class
