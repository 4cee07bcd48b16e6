''' <summary>
''' Groups the enumerations used by the subgrade breakline code: the editable and filterable
''' breakline parameters, how offsets, slopes and surface resolves are sourced or applied, drawing
''' font and visual styles, and the kinds of drawable entity.
''' </summary>
Public Class BELVETECSubEnums

    Public Enum subBreaklineParamEditType
        omitted
        resolvesToSurface
        surfaceCut
        gradeCut
        depthOffsetCut
        surfaceFill
        gradeFill
        depthOffsetFill
    End Enum
    Public Enum subBreaklineParamFilterType
        none
        code
        isBottom
        isOmitted
        resolvesToSurface
        surfaceCut
        gradeCut
        depthOffsetCut
        surfaceFill
        gradeFill
        depthOffsetFill
    End Enum
    Public Enum offsetType
        fixedValue
        fromSection
    End Enum
    Public Enum slopeType
        fixedValue
        fromSection
    End Enum
    Public Enum surfaceResolveSelect
        outerOnly
        innerOnly
        both
    End Enum
    Public Enum surfaceResolveSurface
        sampled
        design
    End Enum
    Public Enum fontStyle
        standard = 0
        ''' <summary>
        ''' Values reuse System.Drawing.FontStyle flags so a member can be cast straight to that
        ''' type; standard is 0, the same as its Regular.
        ''' </summary>
        bold = System.Drawing.FontStyle.Bold
        italic = System.Drawing.FontStyle.Italic
        underline = System.Drawing.FontStyle.Underline
        strikeout = System.Drawing.FontStyle.Strikeout
    End Enum

    Public Enum entityType
        region
        regionEnd
        ''' <summary>
        ''' Numbering jumps to 3 here, so no member has the value 2 and each later member is one
        ''' more than the one before.
        ''' </summary>
        sectionalBreaklineBottom = 3
        sectionalBreaklineTop
        linearBreakline
        surfaceResolveLinearBreakline
        surfaceResolveSphere
        existingSurfaceProfile
        subgradeSurface
        chainageLabel
        sectionLabel
        pipeNetwork
        designSurfaceProfile
    End Enum
    Public Enum visualStyle
        shaded
        rendered
        shadedWithEdges
        wireframe
        renderedWithEdges
    End Enum
End Class
