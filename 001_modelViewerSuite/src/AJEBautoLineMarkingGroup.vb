''' <summary>
''' Holds plain records for automatic line marking. Each chainage entry keeps a position, a check
''' length and found or obstructed flags for two sight tables. A region groups such entries between
''' a start and an end chainage.
''' </summary>
Public Class AJEBautoLineMarkingChainage
    Public chainage As Double
    Public checkLength As Double
    Public regionGUID As String = ""

    Public sightTable1Found As Boolean = False
    Public sightTable2Found As Boolean = False

    Public sightTable1Obstructed As Boolean = False
    Public sightTable2Obstructed As Boolean = False


    Public Sub New(chainage As Double, checkLength As Double)
        Me.chainage = chainage
        Me.checkLength = checkLength
    End Sub


End Class
Public Class AJEBautoLineMarkingRegion
    Public chainages As New List(Of AJEBautoLineMarkingChainage)
    Public startChainage As Double
    Public endChainage As Double
    Public guid As String
    Public type As BELVETECEnums.laneMarkingType = BELVETECEnums.laneMarkingType.NothingAssigned
    Public tobeDeleted As Boolean = False
    Public length As Double

    Public Sub New()
        ' Each new region gets its own identifier as soon as it is constructed.
        guid = BELVETECUtilities.GenerateGUID()
    End Sub
End Class
