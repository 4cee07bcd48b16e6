' Scores a chromosome by rebuilding the AIString from its permutation value and returning that
' AIString's fitness.
Imports Accord.Genetic

Public Class stringFitness
    Implements IFitnessFunction


    Dim curStringEval As AIString = Nothing


    Public Sub New(curStringEval As AIString)
        Me.curStringEval = curStringEval
    End Sub

    Public Function Translate(chromosome As IChromosome) As Object Implements IFitnessFunction.Translate

        Return chromosome.ToString

    End Function

    Public Function Evaluate(chromosome As IChromosome) As Double Implements IFitnessFunction.Evaluate

        Dim tChromosome As PermutationChromosome = chromosome
        Dim pointNumberArray() As UShort = tChromosome.Value

        ' The point list comes from the previous call's AIString and curStringEval is replaced on
        ' every call, so each evaluation builds on the last one.
        Dim newCogoPointList As List(Of BELVETECCogoPoint) = curStringEval.pointList

        curStringEval = New AIString(pointNumberArray, newCogoPointList, curStringEval.startingIndex) ' includes calculation of fitness

        Dim curValue As Double = curStringEval.fitnessValue ' uses property with an in line method

        Return curValue

    End Function


    ' end of class
End Class
