''' <summary>
''' Holds left and right BELVETECSubRegion lists, each created empty by the constructor so neither
''' starts as Nothing.
''' </summary>
Public Class RegionLists
    Public Property LeftRegions As List(Of BELVETECSubRegion)
    Public Property RightRegions As List(Of BELVETECSubRegion)
    Public Sub New()
        LeftRegions = New List(Of BELVETECSubRegion)
        RightRegions = New List(Of BELVETECSubRegion)
    End Sub
End Class
