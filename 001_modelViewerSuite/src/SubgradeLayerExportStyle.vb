''' <summary>
''' Builds export layer names from a region using an optional prefix, up to four chosen items and an
''' optional suffix. GetLayerName joins the non-empty parts, and GetItem turns each item name into
''' the matching region value or the given layer name.
''' </summary>
Public Class SubgradeLayerExportStyle
    Public Prefix As String
    Public Suffix As String
    Public Item1 As String
    Public Item2 As String
    Public Item3 As String
    Public Item4 As String
    Public Separator As String
    Public Sub New(prefix As String, suffix As String, item1 As String, item2 As String, item3 As String, item4 As String, separator As String)
        Me.Prefix = prefix
        Me.Suffix = suffix
        Me.Item1 = item1
        Me.Item2 = item2
        Me.Item3 = item3
        Me.Item4 = item4
        Me.Separator = separator
    End Sub

    ''' <summary>
    ''' Every prefix and item is followed by Separator, but the suffix is not. For example, Prefix
    ''' "SG", Item1 "Material" with material "AC", Item2 "Subgrade Layer Index" with index 2,
    ''' Separator "-" and no suffix gives "SG-AC-2-". The name keeps a trailing separator whenever
    ''' the suffix is empty.
    ''' </summary>
    Public Function GetLayerName(curRegion As BELVETECSubRegion, layerName As String)
        Dim newName As String = ""
        If Prefix <> "" Then

            newName = Prefix & Separator
        End If

        If Item1 <> "" Then
            newName = newName & GetItem(Item1, curRegion, layerName) & Separator
        End If
        If Item2 <> "" Then
            newName = newName & GetItem(Item2, curRegion, layerName) & Separator
        End If
        If Item3 <> "" Then
            newName = newName & GetItem(Item3, curRegion, layerName) & Separator
        End If
        If Item4 <> "" Then
            newName = newName & GetItem(Item4, curRegion, layerName) & Separator
        End If
        If Suffix <> "" Then
            newName = newName & Suffix
        End If
        Return newName
    End Function
    ''' <summary>
    ''' Matches itemName exactly, including case. An unrecognised name leaves item unassigned, so
    ''' Nothing is returned and adds nothing to the joined name. All region fields are read before
    ''' matching, so curRegion must not be Nothing.
    ''' </summary>
    Public Function GetItem(itemName As String, curRegion As BELVETECSubRegion, layerName As String)
        Dim item As Object
        Dim material As String = curRegion.Material
        Dim subgradeLayerIndex As String = curRegion.LayerIndex.ToString
        Dim code1 As String = curRegion.Code1
        Dim code2 As String = curRegion.Code2

        If itemName = "Material" Then
            item = material
        Else
            If itemName = "Subgrade Layer Index" Then
                item = subgradeLayerIndex
            Else
                If itemName = "Code 1" Then
                    item = code1
                Else
                    If itemName = "Code 2" Then
                        item = code2
                    Else
                        If itemName = "Layer Name" Then
                            item = layerName
                        Else

                        End If
                    End If
                End If
            End If
        End If
        Return item
    End Function
End Class
