''' <summary>
''' Plain data record for one saved view: a name, a pause value, a camera location, a target point
''' and a target height.
''' </summary>
Public Class BELVETECVidSnapshot
    Public Name As String
    Public Pause As Double
    Public isSightDistance As Boolean = False
    Public TargetHeight As Double
    Public LocationX As Double
    Public LocationY As Double
    Public LocationZ As Double
    Public TargetX As Double
    Public TargetY As Double
    Public TargetZ As Double


End Class
