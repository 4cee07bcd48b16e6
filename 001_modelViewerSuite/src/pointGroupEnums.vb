' Declares the comparison kinds (equals, greater, less, between) and the point properties they can
' test.
Option Explicit On
Option Strict On
Option Infer On

Public Module pointGroupEnums

    Public Enum types
        valueEquals
        greatherThan
        lessThan
        valueBetween
    End Enum

    Public Enum propertyTypes
        number
        code
        elevation
        x
        y
        layer
        style
        format
    End Enum

End Module
