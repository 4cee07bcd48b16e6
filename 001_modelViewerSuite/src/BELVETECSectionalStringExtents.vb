' Describes one chainage range of a sectional string, filled from a DataGridView row by fixed
' column position and serializable as a data contract.
Imports System.Runtime.Serialization

<DataContract()>
Public Class BELVETECSectionalStringExtents
    <DataMember>
    Public Property StartChainage As Double
    <DataMember>
    Public Property EndChainage As Double
    <DataMember>
    Public Property Side As String
    <DataMember>
    Public Property Condition As String
    <DataMember>
    Public Property Type As String
    <DataMember>
    Public Property Code As String
    <DataMember>
    Public Property Alignment As String
    <DataMember>
    Public Property Width As Double = 15

    ''' <summary>
    ''' The grid's first eight columns must be in this order; each Object cell value is converted
    ''' implicitly, so an empty cell gives 0 or Nothing, while non-numeric text in a chainage or
    ''' width cell throws.
    ''' </summary>
    Public Sub New(curRow As DataGridViewRow)
        Me.StartChainage = curRow.Cells(0).Value
        Me.EndChainage = curRow.Cells(1).Value
        Me.Side = curRow.Cells(2).Value
        Me.Condition = curRow.Cells(3).Value
        Me.Type = curRow.Cells(4).Value
        Me.Code = curRow.Cells(5).Value
        Me.Alignment = curRow.Cells(6).Value
        ' This overwrites the default of 15, which only survives on objects not built from a row.
        Me.Width = curRow.Cells(7).Value
    End Sub
End Class
