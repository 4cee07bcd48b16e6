''' <summary>
''' Grade correction of a sight style: four grade bands each for upgrades (U) and downgrades (D),
''' each band starting at its Grade value (percent) and adding its Correction to the sight
''' distance. AJEBclsSightDistance picks the band; ApplyGradeCorrection switches it on.
''' </summary>
<Serializable>
Public Class GradeCorrection
    Public ApplyGradeCorrection As Boolean = False
    Public UGrade1 As Double = 0
    Public UGrade2 As Double = 0
    Public UGrade3 As Double = 0
    Public UGrade4 As Double = 0
    Public UCorrection1 As Double = 0
    Public UCorrection2 As Double = 0
    Public UCorrection3 As Double = 0
    Public UCorrection4 As Double = 0
    Public DGrade1 As Double = 0
    Public DGrade2 As Double = 0
    Public DGrade3 As Double = 0
    Public DGrade4 As Double = 0
    Public DCorrection1 As Double = 0
    Public DCorrection2 As Double = 0
    Public DCorrection3 As Double = 0
    Public DCorrection4 As Double = 0
End Class
