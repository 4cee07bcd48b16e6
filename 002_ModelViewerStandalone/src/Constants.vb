Module Constants

    'to use MeasurementType.TwoD or MeasurementType.ThreeD in any form
    Public Enum MeasurementType
        ''' <summary>
        ''' Values equal the number of dimensions, not default zero-based ones.
        ''' </summary>
        TwoD = 2
        ThreeD = 3
    End Enum

End Module
