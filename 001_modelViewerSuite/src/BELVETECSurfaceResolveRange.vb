' Describes one chainage range of a surface-resolve edit and is serializable through DataContract.
' It can be built from a grid row, which is read by cell position, so the grid's column order must
' match the constructor.
Imports System.Runtime.Serialization
<DataContract()>
Public Class BELVETECSurfaceResolveRange
    <DataMember()>
    Property StartChainage As Double
    <DataMember()>
    Property EndChainage As Double
    <DataMember()>
    Property Condition As String
    <DataMember()>
    Property EditType As String
    <DataMember()>
    Property Side As String
    <DataMember()>
    Property ResolveSlope As Double
    <DataMember()>
    Property UseCurrent As Boolean
    <DataMember()>
    Property ExtensionDistance As Double
    <DataMember()>
    Property ExtensionSlope As Double

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Surface-volumes grids have no edit-type column, so EditType is fixed to "Design" and each
    ''' later field sits one cell earlier: Condition is cell 2 there and cell 3 otherwise. CDbl and
    ''' CBool throw InvalidCastException on cell text they cannot convert.
    ''' </summary>
    Public Sub New(curRow As DataGridViewRow, Optional isSurfaceVolumes As Boolean = False)
        If isSurfaceVolumes = True Then
            StartChainage = CDbl(curRow.Cells(0).Value)
            EndChainage = CDbl(curRow.Cells(1).Value)
            EditType = "Design"
            Condition = CStr(curRow.Cells(2).Value)
            Side = CStr(curRow.Cells(3).Value)
            ResolveSlope = CDbl(curRow.Cells(4).Value)
            UseCurrent = CBool(curRow.Cells(5).Value)
            ExtensionDistance = CDbl(curRow.Cells(6).Value)
            ExtensionSlope = CDbl(curRow.Cells(7).Value)
        Else
            StartChainage = CDbl(curRow.Cells(0).Value)
            EndChainage = CDbl(curRow.Cells(1).Value)
            EditType = CStr(curRow.Cells(2).Value)
            Condition = CStr(curRow.Cells(3).Value)
            Side = CStr(curRow.Cells(4).Value)
            ResolveSlope = CDbl(curRow.Cells(5).Value)
            UseCurrent = CBool(curRow.Cells(6).Value)
            ExtensionDistance = CDbl(curRow.Cells(7).Value)
            ExtensionSlope = CDbl(curRow.Cells(8).Value)
        End If
    End Sub

End Class
