' Stand-in of the maker's library ardLibraries: the design-data records of a string (variations, batters,
' templates, subgrade variations) as the design-data form edits them in a property grid, and their enums.
' Each record covers startChainage to endChainage; index is its place in the host's list (-1 = not saved yet).
Imports System.ComponentModel

Namespace ardLibraries

    Public Class BELVETECDesignDataEnums
        Public Enum BELVETECDesignData
            varInsertSection
            varInsertWithInterpolatedLevels
            varInsertCodeMatchSurface
            varDeleteSection
            varDeleteOutsideCode
            varConditionalDelete
            varWidenToAlignment
            varMatchCodeToString
            varSetCodeToSurface
            varAlignmentSlopeandOffset
            varVarySection
            varCopyCodes
            batSlope
            batFixedWidth
            varSubgradeVariation
            varTemplate
            ajedtWidenToAlignment = varWidenToAlignment
            ajedtSetCodeToString = varMatchCodeToString
            ajedtInsertLevels = varInsertWithInterpolatedLevels
        End Enum
        Public Enum BELVETECCodeLeftOrRight
            left
            right
            both
        End Enum
        Public Enum BELVETECStringReferenceMethod
            matchRL
        End Enum
        Public Enum BELVETECCodeBeforeOrAfter
            before
            after
        End Enum
        Public Enum BELVETECInsertCodeMethod
            atChainageandOffset
        End Enum
        Public Enum BELVETECWidenMethod
            straightLine
        End Enum
    End Class

    ''' <summary>The design-data menu's actions, each the value of the record it makes.</summary>
    Public Class AJEBDesignDataEnums
        Public Enum AJEBDesignData
            Add = BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection
            Add_LoadLevelSurrounding = BELVETECDesignDataEnums.BELVETECDesignData.varInsertWithInterpolatedLevels
            Add_LoadLevelSurface = BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeMatchSurface
            Add_MatchCodes = BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes
            Delete = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection
            Delete_BeforeCode = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteOutsideCode
            Delete_Conditional = BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete
            Replace_LevelLine = BELVETECDesignDataEnums.BELVETECDesignData.varWidenToAlignment
            Replace_ExistingString = BELVETECDesignDataEnums.BELVETECDesignData.varMatchCodeToString
            Replace_Level = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToSurface
            Replace_Slopeline = BELVETECDesignDataEnums.BELVETECDesignData.varAlignmentSlopeandOffset
            Vary = BELVETECDesignDataEnums.BELVETECDesignData.varVarySection
            BatterSlope = BELVETECDesignDataEnums.BELVETECDesignData.batSlope
            BatterFW = BELVETECDesignDataEnums.BELVETECDesignData.batFixedWidth
        End Enum
    End Class

    Public Interface IAJEBDesignData
        ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData
        Property index As Integer
    End Interface

    ''' <summary>What every record shares: its kind, its place, its chainage range and copying.</summary>
    <Serializable> Public MustInherit Class AJEBDesignDataItem
        Implements IAJEBDesignData
        <Browsable(False)> Public MustOverride ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        <Browsable(False)> Public Property index As Integer = -1 Implements IAJEBDesignData.index
        Public Property startChainage As Double
        Public Property endChainage As Double
        ''' <summary>Takes every value of original (a record of the same kind), its place in the list too.</summary>
        Public Sub copy(original As AJEBDesignDataItem)
            For Each p In Me.GetType.GetProperties()
                If p.CanWrite AndAlso p.CanRead Then p.SetValue(Me, p.GetValue(original, Nothing), Nothing)
            Next
        End Sub
        Public Function Clone() As AJEBDesignDataItem
            Return DirectCast(MemberwiseClone(), AJEBDesignDataItem)
        End Function
    End Class

    <Serializable> Public Class AJEBvarInsertSection
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection
        Public Property leftorRight As BELVETECDesignDataEnums.BELVETECCodeLeftOrRight
        Public Property newCode As String = ""
        Public Property insertBeforeCode As String = ""
    End Class

    <Serializable> Public Class AJEBvarInsertWithInterpolatedLevels
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varInsertWithInterpolatedLevels
        Public Property code As String = ""
        Public Property newCode As String = ""
        Public Property beforeOrAfter As BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter
        Public Property method As BELVETECDesignDataEnums.BELVETECInsertCodeMethod
        Public Property offset As Double
        Public Property alignment As String = ""
    End Class

    <Serializable> Public Class AJEBvarInsertCodeMatchSurface
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeMatchSurface
        Public Property newCode As String = ""
        Public Property insertAfterCode As String = ""
    End Class

    <Serializable> Public Class AJEBvarDeleteSection
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection
        Public Property code As String = ""
    End Class

    <Serializable> Public Class AJEBvarDeleteOutsideCode
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteOutsideCode
        Public Property leftCode As String = ""
        Public Property rightCode As String = ""
    End Class

    <Serializable> Public Class AJEBvarConditionalDelete
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete
        Public Property deleteIfCode As String = ""
    End Class

    <Serializable> Public Class AJEBvarWidenToAlignment
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varWidenToAlignment
        Public Property code As String = ""
        Public Property alignment As String = ""
        Public Property widenMethod As BELVETECDesignDataEnums.BELVETECWidenMethod
    End Class

    <Serializable> Public Class AJEBvarSetCodeToString
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varMatchCodeToString
        Public Property code As String = ""
        Public Property referenceString As String = ""
        Public Property method As BELVETECDesignDataEnums.BELVETECStringReferenceMethod
    End Class

    <Serializable> Public Class AJEBvarSetCodeToSurface
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToSurface
        Public Property code As String = ""
    End Class

    <Serializable> Public Class AJEBvarAlignmentSlopeandOffset
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varAlignmentSlopeandOffset
        Public Property code As String = ""
    End Class

    <Serializable> Public Class AJEBvarVarySection
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varVarySection
        Public Property code As String = ""
    End Class

    <Serializable> Public Class AJEBvarCopyCodes
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes
    End Class

    <Serializable> Public Class BELVETECSlopeBatter
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.batSlope
        Public Property sidetoApply As BELVETECDesignDataEnums.BELVETECCodeLeftOrRight
        Public Property constantSlopes As Boolean
    End Class

    <Serializable> Public Class BELVETECFixedWidthBatter
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.batFixedWidth
        Public Property constantWidth As Boolean
        Public Property leftWidth As Double
        Public Property leftEndWidth As Double
        Public Property rightWidth As Double
        Public Property rightEndWidth As Double
    End Class

    <Serializable> Public Class BELVETECStringTemplate
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varTemplate
        Public Property templateName As String = ""
    End Class

    ''' <summary>A change of the subgrade layer between two codes over a chainage range.</summary>
    <Serializable> Public Class BELVETECSubgradeVariation
        Inherits AJEBDesignDataItem
        Public Overrides ReadOnly Property type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.varSubgradeVariation
        Public Property Code1 As String = ""
        Public Property Code2 As String = ""
        Public Property LayerIndex As Integer
        Public Shadows Function Clone() As BELVETECSubgradeVariation
            Return DirectCast(MemberwiseClone(), BELVETECSubgradeVariation)
        End Function
    End Class

End Namespace
