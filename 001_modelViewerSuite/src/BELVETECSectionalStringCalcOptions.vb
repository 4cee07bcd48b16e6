' Holds the settings for a sectional string calculation as a data contract, so each DataMember
' property is written and read when the object is serialized.
Imports System.Runtime.Serialization

<DataContract()>
Public Class BELVETECSectionalStringCalcOptions
    <DataMember>
    Public Property SectionsList As String
    <DataMember>
    Public Property BaseSurface As String
    <DataMember>
    Public Property StartChainage As Double = -10000
    <DataMember>
    Public Property EndChainage As Double = 1000000
    <DataMember>
    Public Property IsApplyCurvatureCorrection As Boolean = True
    <DataMember>
    Public Property IsTrimNetworkStrings As Boolean = True
    <DataMember>
    Public Property IsLevelOffsetStripping As Boolean = True
End Class
