' Stand-in of the host's RoadsDrainsCommunicator library (pipe and pit records of a drainage network).
Namespace RoadsDrainsCommunicator

    ''' <summary>A pipe: its network, the pits at its upstream (1) and downstream (2) ends, inverts and hydraulics.</summary>
    <Serializable>
    Public Class clsCommonPipe
        Public networkGUID As String = ""
        Public pipeID As String = ""
        Public pipeClass As String = ""
        Public pitUS1 As Integer
        Public pitDS2 As Integer
        Public usInvert1 As Double
        Public dsInvert2 As Double
        Public pipeLength As Double
        Public externalHeight As Double
        Public plFlow3 As Double
        Public plSlope4 As Double
        Public plVelocity6 As Double
    End Class

    ''' <summary>A pit: its plan position, rim and sump levels, type and chainage along its road.</summary>
    <Serializable>
    Public Class clsCommonPit
        Public pitx As Double
        Public pity As Double
        Public rimLevel As Double
        Public sumplevel As Double
        Public roadChainage As Double
        Public pitType As String = ""
    End Class

End Namespace
