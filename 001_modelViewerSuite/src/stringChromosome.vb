' Adapts Accord's permutation chromosome so that each individual carries an AIString with its
' point ordering, and breeds children by walking a chain of points instead of swapping positions.
' Crossover first rebuilds the partner's evaluator from its value. CreateChildUsingCrossover then
' walks from the starting index: setNewGeneDecision picks how each child point chooses its
' successor, and returnNextGene applies that choice to the points not yet used. Shared counters on
' stringSolution fix the decisions for the first crossovers, and a failing gene step uses them to
' stop the search. Each child becomes a new AIString whose chromosome becomes the individual's
' value.
Imports Accord.Genetic

Public Class stringChromosome
    Inherits PermutationChromosome

    ''' <summary>
    ''' Evaluator whose point list and starting index drive crossover; it is replaced by the child's
    ''' AIString after each crossover.
    ''' </summary>
    Dim curStringEval As AIString = Nothing

    Public Sub New(curStringEval As AIString)

        ' --- uses length from stringEval ---
        MyBase.New(curStringEval.pointList.Count) ' uses the count here

        ' The base constructor only sizes the permutation from the point count; the value is then
        ' overwritten with the AIString's chromosome, so every individual built here, including
        ' through CreateNew, starts from that ordering.
        Me.val = curStringEval.returnChromosome
        Me.curStringEval = curStringEval

    End Sub

    Protected Sub New(source As stringChromosome)

        ' The base copy constructor takes the value, and the evaluator reference is taken straight
        ' from source, so a clone starts with its source's point ordering.
        MyBase.New(source)
        Me.curStringEval = source.curStringEval
    End Sub

    Public Overrides Function CreateNew() As IChromosome

        ' Builds from this individual's current evaluator, so the new individual takes its current
        ' ordering.
        Return New stringChromosome(curStringEval)

    End Function

    Public Overrides Function Clone() As IChromosome

        Try

            Return New stringChromosome(Me)

        Catch ex As Exception

        End Try

    End Function

    Public Overrides Sub Crossover(pair As IChromosome)

        Dim count As Integer = curStringEval.pointList.Count
        Dim paircast As stringChromosome = pair
        ' Rebuilds the partner's evaluator from its own value over this individual's point list,
        ' so the partner's point order matches its chromosome before genes are read from it; this
        ' individual's evaluator is used as it stands.
        Dim newStringEval As New AIString(paircast.val, curStringEval.pointList, curStringEval.startingIndex)
        paircast.curStringEval = newStringEval

        Dim child1 As New List(Of BELVETECCogoPoint)
        Dim child2 As New List(Of BELVETECCogoPoint)

        ' Both children are built before either parent changes, so the second call still reads the
        ' original parents; child1 follows this individual's chain first and child2 the partner's.
        CreateChildUsingCrossover(Me, paircast, child1)
        CreateChildUsingCrossover(paircast, Me, child2)

        ' Each child is wrapped in an AIString and its chromosome becomes the stored value,
        ' keeping val and curStringEval in step.
        Dim newString1 As New AIString(child1, curStringEval.startingIndex, True)
        val = newString1.returnChromosome
        curStringEval = newString1

        Dim newString2 As New AIString(child2, curStringEval.startingIndex, True)
        paircast.val = newString2.returnChromosome
        paircast.curStringEval = newString2

        ' Raised once per crossover, after both children are built, so both children of the first
        ' crossover use the fixed nextPointNumber decision and both of the second use the fixed
        ' closest decision.
        stringSolution.chromosomeCount += 1

    End Sub

    ''' <summary>
    ''' Builds a child of n points: the starting gene, then n-2 genes each chosen by the previous
    ''' child gene's decision, then whichever point is left; with 5 points that is 1 + 3 + 1 = 5. An
    ''' exception outside the loop leaves the child partly filled.
    ''' </summary>
    Private Sub CreateChildUsingCrossover(parent1 As stringChromosome, parent2 As stringChromosome, ByRef child As List(Of BELVETECCogoPoint))

        Try

            ' The starting index always comes from this individual's evaluator, so both children
            ' start at the same list position.
            Dim startingGeneNumber As Integer = curStringEval.startingIndex

            'get next gene in chain for parent1 - parent2 will get same gene
            Dim currentGene As BELVETECCogoPoint = parent1.curStringEval.pointList(startingGeneNumber)
            ' Parent2 gives the gene at the same position; only its status and decision are used,
            ' in setNewGeneDecision.
            Dim parent2Gene As BELVETECCogoPoint = parent2.curStringEval.pointList.Item(startingGeneNumber)

            Dim usedGenePool As New List(Of BELVETECCogoPoint)
            usedGenePool.Add(parent1.curStringEval.pointList(startingGeneNumber))

            ' The child gene is a new point copying coordinates, number and gene fields;
            ' setNewGeneDecision then resets its decision, which steers the choice of the next
            ' point.
            Dim childGene As BELVETECCogoPoint = addGene(child, currentGene, False)
            setNewGeneDecision(currentGene, parent2Gene, childGene)

            For i As Integer = 1 To parent1.curStringEval.pointList.Count - 2

                Try

                    ' The child gene is passed as the decision source; currentGene and parent2Gene
                    ' come back ByRef as the points in each parent's list that have the chosen
                    ' point number.
                    returnNextGene(childGene, parent1, parent2, usedGenePool, currentGene, parent2Gene)
                    childGene = addGene(child, currentGene, False)
                    ' Marking the point as used excludes it from later choices and from the final
                    ' remaining-point lookup.
                    usedGenePool.Add(currentGene)
                    setNewGeneDecision(currentGene, parent2Gene, childGene)

                    stringSolution.curGeneIndex = i

                Catch ex As Exception
                    ' A failure at one gene sets the shared flag that ends the epoch loop in
                    ' SearchSolution; this loop still continues over the remaining positions.
                    stringSolution.needToStop = True
                End Try

            Next

            ' need to add the last missing gene - the one missing from either parent chain
            currentGene = CogoPointUtilities.returnRemainingPoint(parent1.curStringEval.pointList, usedGenePool)
            ' The last point is whatever in parent1's list is not in usedGenePool; it skips
            ' setNewGeneDecision and keeps the fields copied by addGene.
            childGene = addGene(child, currentGene, True)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Copies position, point number, status and decision into a new point with the default style
    ''' and zero as the third coordinate, then appends it to the child.
    ''' </summary>
    Private Function addGene(ByRef child As List(Of BELVETECCogoPoint), currentGene As BELVETECCogoPoint, ByRef isLast As Boolean) As BELVETECCogoPoint

        Dim defaultStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnDefaultPointStyle
        Dim newCogoPoint As New BELVETECCogoPoint(currentGene.pointDetails.X, currentGene.pointDetails.Y, 0.0, defaultStyle, False)
        newCogoPoint.pointNumber = currentGene.pointNumber
        newCogoPoint.geneStatus = currentGene.geneStatus
        newCogoPoint.geneDecision = currentGene.geneDecision

        child.Add(newCogoPoint)

        Return newCogoPoint

    End Function

    ''' <summary>
    ''' Linear search by point number; returns Nothing when no point in the parent's list has that
    ''' number.
    ''' </summary>
    Private Function returnGene(parent As stringChromosome, geneNumber As Integer) As BELVETECCogoPoint

        For Each pt As BELVETECCogoPoint In parent.curStringEval.pointList

            If pt.pointNumber = geneNumber Then
                Return pt
            End If

        Next

    End Function

    ''' <summary>
    ''' Resets the child's status to notSet and sets its decision: a fixed one while chromosomeCount
    ''' is 0 or 1, and otherwise one taken from parent1, from parent2 or from a random draw.
    ''' </summary>
    Private Sub setNewGeneDecision(p1Gene As BELVETECCogoPoint, p2Gene As BELVETECCogoPoint, ByRef childGene As BELVETECCogoPoint)

        ' the first two chromosomes use a fixed gene decision

        If stringSolution.chromosomeCount = 0 Then
            childGene.geneStatus = BELVETECCogoPoint.enumGeneStatus.notSet
            childGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.nextPointNumber
            Return
        End If

        If stringSolution.chromosomeCount = 1 Then
            childGene.geneStatus = BELVETECCogoPoint.enumGeneStatus.notSet
            childGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.closest
            Return
        End If

        Dim chooseGene As Enums.childGeneType

        ' limits deciding which parent the gene decision comes from - a random number between 1-10 at or below the limit uses that parent

        Dim randomGeneP1 As Integer = 8
        Dim randomGeneP2 As Integer = 7

        ' notSet keeps the defaults 8 and 7; a parent1 gene flagged as intersected lowers both
        ' limits; any other status drops parent1's limit to 1, so only a roll of 1 keeps its
        ' decision.
        Select Case p1Gene.geneStatus
            Case BELVETECCogoPoint.enumGeneStatus.notSet
            Case BELVETECCogoPoint.enumGeneStatus.wasIntersectedByOtherSegment
                randomGeneP1 = 7
                randomGeneP2 = 6
            Case Else
                randomGeneP1 = 1
                randomGeneP2 = 7
        End Select

        ' Parent2's own status then overrides its limit: intersected gives 7, and any other set
        ' status gives 1.
        Select Case p2Gene.geneStatus
            Case BELVETECCogoPoint.enumGeneStatus.notSet
            Case BELVETECCogoPoint.enumGeneStatus.wasIntersectedByOtherSegment
                randomGeneP2 = 7
            Case Else
                randomGeneP2 = 1
        End Select

        ' decide which parent to take gene decision from

        Dim childChoice2 As Integer = CogoPointUtilities.returnRandomNumber(1, 10)

        ' Example: with both parents notSet the limits are 8 and 7. A first roll of 9 fails
        ' parent1; a second roll of 5 passes 7, so parent2's decision is used, while a second roll
        ' of 8 would lead to a random decision.
        If randomGeneP1 >= childChoice2 Then

            chooseGene = Enums.childGeneType.useParent1

        Else

            Dim childChoice3 As Integer = CogoPointUtilities.returnRandomNumber(1, 10)

            ' determine if a random gene decision will be used instead of using parent gene
            If randomGeneP2 >= childChoice3 Then
                chooseGene = Enums.childGeneType.useParent2
            Else
                chooseGene = Enums.childGeneType.useRandom
            End If

        End If

        ' set the current gene decision based on the chosen parent
        If chooseGene = Enums.childGeneType.useParent1 Then

            ' set the method to use for the new value
            setChildFromParentGene(p1Gene, childGene, False)

        End If

        ' Because False is passed, setChildFromParentGene only resets the status and copies the
        ' decision; the geometry and number copied in addGene stay.
        If chooseGene = Enums.childGeneType.useParent2 Then

            ' set the method to use for the new value
            setChildFromParentGene(p2Gene, childGene, False)

        End If

        If chooseGene = Enums.childGeneType.useRandom Then

            ' randomly choose new decision method
            childGene.geneStatus = BELVETECCogoPoint.enumGeneStatus.notSet
            childGene.geneDecision = returnRandomGeneDecision()

        End If

    End Sub

    ''' <summary>
    ''' Turns the child gene's decision into an unused point number, measuring in parent1's list,
    ''' then returns the point with that number from each parent's list. A notSet decision is first
    ''' changed to closest on the gene itself.
    ''' </summary>
    Private Sub returnNextGene(currentGene As BELVETECCogoPoint, currentParent1 As stringChromosome,
                               currentParent2 As stringChromosome, usedGenePool As List(Of BELVETECCogoPoint),
                               ByRef nextParent1Gene As BELVETECCogoPoint, ByRef nextParent2Gene As BELVETECCogoPoint)

        ' -9999 marks no choice yet; returnNextPointNumber returns the same value when there is no
        ' next number, and the code then falls back to closest.
        Dim nextGene As Integer = -9999
        Dim removePoints As New List(Of BELVETECCogoPoint)
        ' removePoints starts as a copy of the used pool, so the second- and third-closest lookups
        ' can exclude extra points without growing usedGenePool.
        removePoints.AddRange(usedGenePool)

        ' current gene decision
        ' closest,
        ' second closest,
        ' third closest,
        ' next point number
        ' random (remaining)

        If currentGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.notSet Then
            currentGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.closest
        End If


        If currentGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.closest Then
            nextGene = CogoPointUtilities.returnClosestPoint(currentParent1.curStringEval.pointList, currentGene, usedGenePool)
        End If

        If currentGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.nextPointNumber Then
            Dim n As Integer = CogoPointUtilities.returnNextPointNumber(currentGene.pointNumber, currentParent1.curStringEval.pointList, usedGenePool)
            nextGene = n

            If n = -9999 Then
                nextGene = CogoPointUtilities.returnClosestPoint(currentParent1.curStringEval.pointList, currentGene, usedGenePool)
            End If
        End If

        If currentGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.secondClosest Then
            ' Needs at least three remaining points, otherwise falls back to closest. Example:
            ' unused points at 2, 5 and 9 units give gene1 at 2, which is then excluded, so gene2
            ' at 5 is chosen.
            If CogoPointUtilities.remainingPoints(currentParent1.curStringEval.pointList, removePoints) >= 3 Then
                Dim gene1 As BELVETECCogoPoint = CogoPointUtilities.returnClosestPointWithRemoveList(currentParent1.curStringEval.pointList, currentGene, removePoints)
                removePoints.Add(gene1)

                Dim gene2 As BELVETECCogoPoint = CogoPointUtilities.returnClosestPointWithRemoveList(currentParent1.curStringEval.pointList, currentGene, removePoints)
                nextGene = gene2.pointNumber
            Else
                nextGene = CogoPointUtilities.returnClosestPoint(currentParent1.curStringEval.pointList, currentGene, usedGenePool)
            End If

        End If

        If currentGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.thirdClosest Then
            ' Same pattern one step further: the two closest are excluded and the third closest is
            ' taken, with a fallback to closest when fewer than four points remain.
            If CogoPointUtilities.remainingPoints(currentParent1.curStringEval.pointList, removePoints) >= 4 Then
                Dim gene1 As BELVETECCogoPoint = CogoPointUtilities.returnClosestPointWithRemoveList(currentParent1.curStringEval.pointList, currentGene, removePoints)
                removePoints.Add(gene1)

                Dim gene2 As BELVETECCogoPoint = CogoPointUtilities.returnClosestPointWithRemoveList(currentParent1.curStringEval.pointList, currentGene, removePoints)
                removePoints.Add(gene2)

                Dim gene3 As BELVETECCogoPoint = CogoPointUtilities.returnClosestPointWithRemoveList(currentParent1.curStringEval.pointList, currentGene, removePoints)
                nextGene = gene3.pointNumber
            Else
                nextGene = CogoPointUtilities.returnClosestPoint(currentParent1.curStringEval.pointList, currentGene, usedGenePool)
            End If

        End If

        If currentGene.geneDecision = BELVETECCogoPoint.enumGeneDecision.randomRemaining Then
            nextGene = CogoPointUtilities.returnRandomPointNumber(currentParent1.curStringEval.pointList, usedGenePool)
        End If

        ' Both parents are searched by point number rather than by position, because their lists
        ' are in different orders.
        nextParent1Gene = returnGene(currentParent1, nextGene)
        nextParent2Gene = returnGene(currentParent2, nextGene)

    End Sub

    ''' <summary>
    ''' Each step uses a fresh roll, so a later decision is reached only after every earlier roll
    ''' fails; for example, rolls of 9, 8 and 3 give secondClosest.
    ''' </summary>
    Private Function returnRandomGeneDecision() As BELVETECCogoPoint.enumGeneDecision

        ' decisions are tried in order - a random number between 1-10 at or below the limit selects that decision
        ' closest, next, second, third, random

        Dim firstDecisionLimit As Integer = 7
        Dim nextPointDecisionLimit As Integer = 7
        Dim secondClosestDecisionLimit As Integer = 7
        Dim thirdClosestDecisionLimit As Integer = 4

        Dim chkd1 As Integer = CogoPointUtilities.returnRandomNumber(1, 10)
        If firstDecisionLimit >= chkd1 Then
            Return BELVETECCogoPoint.enumGeneDecision.closest
        End If

        Dim chkd2 As Integer = CogoPointUtilities.returnRandomNumber(1, 10)
        If nextPointDecisionLimit >= chkd2 Then
            Return BELVETECCogoPoint.enumGeneDecision.nextPointNumber
        End If

        Dim chkd3 As Integer = CogoPointUtilities.returnRandomNumber(1, 10)
        If secondClosestDecisionLimit >= chkd3 Then
            Return BELVETECCogoPoint.enumGeneDecision.secondClosest
        End If

        Dim chkd4 As Integer = CogoPointUtilities.returnRandomNumber(1, 10)
        If thirdClosestDecisionLimit >= chkd4 Then
            Return BELVETECCogoPoint.enumGeneDecision.thirdClosest
        End If

        Return BELVETECCogoPoint.enumGeneDecision.randomRemaining

    End Function
    ''' <summary>
    ''' When setGeometryandNumber is True, the ByRef childGene is replaced by a new point at the
    ''' parent's position; both calls in this class pass False, so only the status and decision
    ''' change.
    ''' </summary>
    Private Sub setChildFromParentGene(ByRef parentGene As BELVETECCogoPoint, ByRef childGene As BELVETECCogoPoint, setGeometryandNumber As Boolean)

        If setGeometryandNumber Then
            Dim defaultStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
            childGene = New BELVETECCogoPoint(parentGene.pointDetails.X, parentGene.pointDetails.Y, 0.0, defaultStyle, False)
            childGene.pointNumber = parentGene.pointNumber
        End If

        childGene.geneStatus = BELVETECCogoPoint.enumGeneStatus.notSet
        childGene.geneDecision = parentGene.geneDecision

    End Sub


    ' end of class
End Class
