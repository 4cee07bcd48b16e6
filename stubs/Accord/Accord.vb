' Small working replacement of the Accord.NET pieces the code calls: genetic algorithm (Accord.Genetic),
' Nelder-Mead (Accord.Math.Optimization), KD-tree (Accord.Collections).

Namespace Accord.Genetic

    Public Interface IChromosome
        Inherits IComparable
        ReadOnly Property Fitness As Double
        Function CreateNew() As IChromosome
        Function Clone() As IChromosome
        Sub Mutate()
        Sub Crossover(pair As IChromosome)
        Sub Evaluate(fitnessFunction As IFitnessFunction)
    End Interface

    Public Interface IFitnessFunction
        Function Evaluate(chromosome As IChromosome) As Double
        Function Translate(chromosome As IChromosome) As Object
    End Interface

    Public Interface ISelectionMethod
        Sub ApplySelection(chromosomes As List(Of IChromosome), size As Integer)
    End Interface

    ''' <summary>Keeps the size fittest chromosomes.</summary>
    Public Class EliteSelection
        Implements ISelectionMethod
        Public Sub ApplySelection(chromosomes As List(Of IChromosome), size As Integer) Implements ISelectionMethod.ApplySelection
            chromosomes.Sort()
            If chromosomes.Count > size Then chromosomes.RemoveRange(size, chromosomes.Count - size)
        End Sub
    End Class

    ''' <summary>A permutation of 0 .. length-1; mutation swaps two genes, crossover is order crossover.</summary>
    Public Class PermutationChromosome
        Implements IChromosome
        Protected Shared rand As New Random()
        Protected val() As UShort
        ' The length the chromosome was made with: mutation swaps within it even when a subclass puts more values in val.
        Protected length As Integer

        Public Sub New(length As Integer)
            Me.length = length
            val = Enumerable.Range(0, length).Select(Function(i) CUShort(i)).OrderBy(Function(i) rand.Next()).ToArray()
        End Sub

        Protected Sub New(source As PermutationChromosome)
            val = CType(source.val.Clone(), UShort())
            length = source.length
            _Fitness = source.Fitness
        End Sub

        Public ReadOnly Property Value As UShort()
            Get
                Return val
            End Get
        End Property

        Public ReadOnly Property Fitness As Double Implements IChromosome.Fitness

        Public Overridable Function CreateNew() As IChromosome Implements IChromosome.CreateNew
            Return New PermutationChromosome(length)
        End Function

        Public Overridable Function Clone() As IChromosome Implements IChromosome.Clone
            Return New PermutationChromosome(Me)
        End Function

        Public Overridable Sub Mutate() Implements IChromosome.Mutate
            Dim i = rand.Next(length), j = rand.Next(length)
            Dim t = val(i) : val(i) = val(j) : val(j) = t
        End Sub

        ''' <summary>
        ''' Accord's PermutationChromosome builds each child differently: from each gene it takes
        ''' the gene that follows it in one of the parents, not this order crossover. It also leaves
        ''' both chromosomes unchanged when the pair's length differs, where this stub does not
        ''' check lengths at all.
        ''' </summary>
        Public Overridable Sub Crossover(pair As IChromosome) Implements IChromosome.Crossover
            Dim other = CType(pair, PermutationChromosome)
            Dim a = rand.Next(val.Length), b = rand.Next(a, val.Length)
            Dim c1 = OrderCross(val, other.val, a, b), c2 = OrderCross(other.val, val, a, b)
            val = c1 : other.val = c2
        End Sub

        ' Child keeps p1's genes a..b in place and fills the rest with p2's other genes in p2's order.
        Private Shared Function OrderCross(p1() As UShort, p2() As UShort, a As Integer, b As Integer) As UShort()
            Dim kept As New HashSet(Of UShort)(p1.Skip(a).Take(b - a + 1))
            Dim rest = p2.Where(Function(g) Not kept.Contains(g)).GetEnumerator()
            Dim child(p1.Length - 1) As UShort
            For i = 0 To p1.Length - 1
                If i >= a AndAlso i <= b Then child(i) = p1(i) Else rest.MoveNext() : child(i) = rest.Current
            Next
            Return child
        End Function

        Public Sub Evaluate(fitnessFunction As IFitnessFunction) Implements IChromosome.Evaluate
            _Fitness = fitnessFunction.Evaluate(Me)
        End Sub

        ' Fitter first, so that a sort puts the best at the front.
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Return CType(obj, IChromosome).Fitness.CompareTo(Fitness)
        End Function

        Public Overrides Function ToString() As String
            Return String.Join(" ", val)
        End Function
    End Class

    ''' <summary>A population of chromosomes bred by crossover and mutation, then cut back by the selection method.</summary>
    Public Class Population
        Private ReadOnly members As New List(Of IChromosome)
        Private ReadOnly size As Integer
        Private ReadOnly fitnessFunction As IFitnessFunction
        Private ReadOnly selection As ISelectionMethod
        Private ReadOnly rand As New Random()
        Public Property CrossoverRate As Double = 0.75
        Public Property MutationRate As Double = 0.1
        Public ReadOnly Property BestChromosome As IChromosome

        ''' <summary>
        ''' Accord's Population rejects a size below 2 with an ArgumentException. This stub takes
        ''' any size without a check.
        ''' </summary>
        Public Sub New(size As Integer, ancestor As IChromosome, fitnessFunction As IFitnessFunction, selectionMethod As ISelectionMethod)
            Me.size = size : Me.fitnessFunction = fitnessFunction : selection = selectionMethod
            ancestor.Evaluate(fitnessFunction)
            members.Add(ancestor.Clone())
            For i = 1 To size - 1
                Dim c = ancestor.CreateNew()
                c.Evaluate(fitnessFunction)
                members.Add(c)
            Next
            FindBest()
        End Sub

        Public Sub RunEpoch()
            For i = 1 To size - 1 Step 2
                If rand.NextDouble() <= CrossoverRate Then
                    Dim c1 = members(i - 1).Clone(), c2 = members(i).Clone()
                    c1.Crossover(c2)
                    c1.Evaluate(fitnessFunction) : c2.Evaluate(fitnessFunction)
                    members.Add(c1) : members.Add(c2)
                End If
            Next
            For i = 0 To size - 1
                If rand.NextDouble() <= MutationRate Then
                    Dim c = members(i).Clone()
                    c.Mutate()
                    c.Evaluate(fitnessFunction)
                    members.Add(c)
                End If
            Next
            selection.ApplySelection(members, size)
            FindBest()
        End Sub

        Private Sub FindBest()
            _BestChromosome = members.OrderByDescending(Function(c) c.Fitness).First()
        End Sub
    End Class

End Namespace

Namespace Accord

    ''' <summary>Accord.Math is a class here, not a namespace: files that import Accord call Math.PI and
    ''' Math.Abs, which then bind to it. It holds those two and the Optimization classes.</summary>
    Public NotInheritable Class Math
        Public Const PI As Double = System.Math.PI
        Public Shared Function Abs(x As Double) As Double
            Return System.Math.Abs(x)
        End Function

        ''' <summary>
        ''' Accord.NET declares Optimization as a namespace under Accord.Math. Here it is a class
        ''' nested in the Math class, so Accord.Math.Optimization.NelderMead still names the
        ''' minimiser for callers.
        ''' </summary>
        Public NotInheritable Class Optimization

            ''' <summary>Nelder-Mead downhill simplex minimiser of Function, starting from Solution.</summary>
            Public Class NelderMead
                Private ReadOnly n As Integer
                Public Property [Function] As Func(Of Double(), Double)
                Public Property Solution As Double()
                Public Property Value As Double
                Public Property Tolerance As Double = 0.0000000001
                Public Property MaxIterations As Integer = 20000

                Public Sub New(numberOfVariables As Integer)
                    n = numberOfVariables
                    Solution = New Double(n - 1) {}
                End Sub

                Public Function Minimize() As Boolean
                    Dim pts As New List(Of Double())({CType(Solution.Clone(), Double())})
                    For i = 0 To n - 1
                        Dim p = CType(Solution.Clone(), Double())
                        p(i) += If(p(i) = 0, 0.00025, 0.05 * p(i))
                        pts.Add(p)
                    Next
                    Dim f = pts.Select(Function(p) [Function](p)).ToList()
                    For iter = 1 To MaxIterations
                        Dim order = Enumerable.Range(0, n + 1).OrderBy(Function(k) f(k)).ToArray()
                        pts = order.Select(Function(k) pts(k)).ToList() : f = order.Select(Function(k) f(k)).ToList()
                        If System.Math.Abs(f(n) - f(0)) <= Tolerance * (System.Math.Abs(f(0)) + Tolerance) Then Exit For
                        Dim c(n - 1) As Double
                        For k = 0 To n - 1 : For j = 0 To n - 1 : c(j) += pts(k)(j) / n : Next : Next
                        Dim worst = pts(n)
                        Dim at = Function(t As Double) c.Select(Function(cj, j) cj + t * (worst(j) - cj)).ToArray()
                        Dim r = at(-1), fr = [Function](r)
                        If fr < f(0) Then
                            Dim e = at(-2), fe = [Function](e)
                            If fe < fr Then pts(n) = e : f(n) = fe Else pts(n) = r : f(n) = fr
                        ElseIf fr < f(n - 1) Then
                            pts(n) = r : f(n) = fr
                        Else
                            Dim k2 = If(fr < f(n), at(-0.5), at(0.5)), fk = [Function](k2)
                            If fk < System.Math.Min(fr, f(n)) Then
                                pts(n) = k2 : f(n) = fk
                            Else
                                For k = 1 To n
                                    Dim kk = k
                                    pts(k) = pts(0).Select(Function(b, j) b + 0.5 * (pts(kk)(j) - b)).ToArray()
                                    f(k) = [Function](pts(k))
                                Next
                            End If
                        End If
                    Next
                    Dim best = Enumerable.Range(0, n + 1).OrderBy(Function(k) f(k)).First()
                    Solution = pts(best) : Value = f(best)
                    Return Not Double.IsNaN(Value)
                End Function
            End Class
        End Class
    End Class

End Namespace

Namespace Accord.Collections

    Public Class KDTreeNode
        Public Property Position As Double()
        Public Property Left As KDTreeNode
        Public Property Right As KDTreeNode
        Public Property Axis As Integer
    End Class

    ''' <summary>A k-d tree built by median splits; Nearest finds the closest stored point.</summary>
    Public Class KDTree
        Public ReadOnly Property Root As KDTreeNode

        Private Sub New(root As KDTreeNode)
            _Root = root
        End Sub

        Public Shared Function FromData(points As Double()()) As KDTree
            Return New KDTree(Build(points.ToList(), 0))
        End Function

        Private Shared Function Build(pts As List(Of Double()), depth As Integer) As KDTreeNode
            If pts.Count = 0 Then Return Nothing
            Dim axis = depth Mod pts(0).Length
            pts.Sort(Function(a, b) a(axis).CompareTo(b(axis)))
            Dim m = pts.Count \ 2
            Return New KDTreeNode With {.Position = pts(m), .Axis = axis,
                .Left = Build(pts.GetRange(0, m), depth + 1), .Right = Build(pts.GetRange(m + 1, pts.Count - m - 1), depth + 1)}
        End Function

        Public Function Nearest(position As Double()) As KDTreeNode
            Dim best As KDTreeNode = Nothing, bestD = Double.MaxValue
            Search(Root, position, best, bestD)
            Return best
        End Function

        Private Shared Sub Search(node As KDTreeNode, p As Double(), ByRef best As KDTreeNode, ByRef bestD As Double)
            If node Is Nothing Then Return
            Dim d = node.Position.Select(Function(v, i) (v - p(i)) ^ 2).Sum()
            If d < bestD Then best = node : bestD = d
            Dim diff = p(node.Axis) - node.Position(node.Axis)
            Search(If(diff < 0, node.Left, node.Right), p, best, bestD)
            If diff * diff < bestD Then Search(If(diff < 0, node.Right, node.Left), p, best, bestD)
        End Sub
    End Class

End Namespace
