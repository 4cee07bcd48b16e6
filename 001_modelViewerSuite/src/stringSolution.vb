' Runs the genetic search over the current survey string's points and writes the best ordering
' back into that string's point list. Shared fields carry state between the search and the
' chromosome code: crossover updates chromosomeCount and curGeneIndex, and a needToStop set there
' ends the epoch loop. curString must be assigned before SearchSolution is called.
Imports Accord.Genetic

Public Class stringSolution

    Public Shared curString As BELVETECSurveyString

    Public Shared curAIString As AIString

    Public Shared curStringPointCount As Integer

    Public Shared needToStop As Boolean = False
    Public Shared curGeneIndex As Integer = 0

    Public Shared chromosomeCount As Integer = 0
    Public Shared evaluateCount As Integer = 0

    Public Shared populationSize As Integer = 10
    Public Shared maxIterations As Integer = 50


    Public Shared Sub SearchSolution(Optional startIndex As Integer = 0)

        Try
            ' Strings with two or fewer points are left unchanged.
            If curString.PointList.Count > 2 Then

                ' Reset before the population is built so that the fixed gene decisions of the
                ' first two crossovers apply to this search.
                stringSolution.chromosomeCount = 0
                stringSolution.curGeneIndex = 0
                stringSolution.evaluateCount = 0

                curAIString = New AIString(curString.PointList, startIndex, False)
                curStringPointCount = curString.PointList.Count


                Dim stringFitnessFunc As New stringFitness(curAIString)

                Dim curPopulation As Population = New Population(populationSize, New stringChromosome(curAIString), stringFitnessFunc, New EliteSelection())

                Dim i As Integer = 1

                Dim bestValues() As UShort = Nothing


                While stringSolution.needToStop = False
                    Try
                        curPopulation.RunEpoch()

                        bestValues = (CType(curPopulation.BestChromosome, PermutationChromosome)).Value
                        i += 1
                        ' i starts at 1 and rises after each epoch, so exactly maxIterations
                        ' epochs run unless the loop is stopped earlier; with 50, it exits when i
                        ' reaches 51.
                        If i > maxIterations Then
                            Exit While
                        End If

                    Catch ex As Exception
                        ' Any epoch failure ends the loop, and the best value from the last
                        ' completed epoch is applied.
                        Exit While
                    End Try
                End While

                ' take the best value list and update the point list

                updatePointListToBest(bestValues)


            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the point list in the order of bestValue, keeping only the first occurrence of each
    ''' number and dropping numbers with no matching point; the list is cleared and refilled only
    ''' after the whole loop succeeds.
    ''' </summary>
    Public Shared Sub updatePointListToBest(bestValue() As UShort)

        Try

            Dim newOrderedList As New List(Of BELVETECCogoPoint)
            Dim listCheck As New List(Of Long)

            For Each num As UShort In bestValue

                Dim isUsed As Boolean = False
                If listCheck.Contains(num) = False Then
                    listCheck.Add(num)
                Else
                    isUsed = True
                End If


                Dim foundPoint As BELVETECCogoPoint = CogoPointUtilities.returnCogoPointFromNumber(stringSolution.curString.PointList, num)
                If foundPoint Is Nothing = False And isUsed = False Then
                    newOrderedList.Add(foundPoint)
                End If
            Next

            stringSolution.curString.PointList.Clear()
            stringSolution.curString.PointList.AddRange(newOrderedList)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Example: values 3, 1, 2 give "3 | 1 | 2 | ", ending with a separator.
    ''' </summary>
    Public Shared Function returnBestAsString(bestValue() As UShort) As String

        Dim pointOrder As String = ""

        For Each num As UShort In bestValue
            pointOrder += num & " | "
        Next

        Return pointOrder

    End Function


    ' end of class
End Class
