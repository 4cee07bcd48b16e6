' Working replacement of CSFDemo, the cloth simulation ground filter: in its working folder it reads params.cfg
' (key=value lines) and the points file that it names (x y z per line, more columns ignored), turns the cloud upside
' down, lets a cloth of cloth_resolution spacing fall onto it (gravity over time_step for the given iterations, its
' springs pulled level rigidness times a step, a cloth point stopping on the highest point beneath it), then writes
' the points within class_threshold of the cloth to ground.txt and the rest to non-ground.txt (x, y, z tab-separated).
Imports System.Globalization
Imports System.IO

Namespace CSFDemo

    Module Program
        Function Main(args As String()) As Integer
            Dim cfg As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line In File.ReadAllLines("params.cfg")
                Dim eq = line.IndexOf("="c)
                If eq > 0 Then cfg(line.Substring(0, eq).Trim()) = line.Substring(eq + 1).Trim()
            Next
            Dim number = Function(key As String, fallback As Double) If(cfg.ContainsKey(key), Double.Parse(cfg(key), CultureInfo.InvariantCulture), fallback)
            Dim resolution = number("cloth_resolution", 1), rigidness = CInt(number("rigidness", 3)), iterations = CInt(number("iterations", 500))
            Dim threshold = number("class_threshold", 0.5), timeStep = number("time_step", 0.65)

            Dim pts As New List(Of Double())
            For Each line In File.ReadAllLines(cfg("terr_pointClouds_filepath"))
                Dim v = line.Split({" "c, vbTab(0), ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim x, y, z As Double
                If v.Length >= 3 AndAlso Double.TryParse(v(0), NumberStyles.Float, CultureInfo.InvariantCulture, x) AndAlso
                   Double.TryParse(v(1), NumberStyles.Float, CultureInfo.InvariantCulture, y) AndAlso Double.TryParse(v(2), NumberStyles.Float, CultureInfo.InvariantCulture, z) Then
                    pts.Add({x, y, z})
                End If
            Next
            Console.WriteLine("Read " & pts.Count & " points.")
            If pts.Count = 0 Then Return 1

            ' The cloth: a grid over the cloud one cell wider all round, heights in the inverted cloud (-z).
            Dim x0 = pts.Min(Function(p) p(0)) - resolution, y0 = pts.Min(Function(p) p(1)) - resolution
            Dim cols = CInt(Math.Ceiling((pts.Max(Function(p) p(0)) + resolution - x0) / resolution)) + 1
            Dim rows = CInt(Math.Ceiling((pts.Max(Function(p) p(1)) + resolution - y0) / resolution)) + 1
            Dim floor(cols * rows - 1) As Double
            For k = 0 To floor.Length - 1 : floor(k) = Double.NegativeInfinity : Next
            For Each p In pts
                Dim k = CInt(Math.Round((p(1) - y0) / resolution)) * cols + CInt(Math.Round((p(0) - x0) / resolution))
                floor(k) = Math.Max(floor(k), -p(2))
            Next
            ' A cloth point with no point beneath it stops on its nearest neighbours' level.
            Dim empty = Enumerable.Range(0, floor.Length).Where(Function(k) Double.IsNegativeInfinity(floor(k))).ToList()
            While empty.Count > 0 AndAlso empty.Count < floor.Length
                Dim filled As New Dictionary(Of Integer, Double)
                For Each k In empty
                    Dim near = Neighbours(k, cols, rows).Where(Function(n) Not Double.IsNegativeInfinity(floor(n))).ToList()
                    If near.Count > 0 Then filled(k) = near.Max(Function(n) floor(n))
                Next
                If filled.Count = 0 Then Exit While
                For Each f In filled : floor(f.Key) = f.Value : Next
                empty.RemoveAll(Function(k) filled.ContainsKey(k))
            End While

            Dim top = floor.Max()
            Dim h(floor.Length - 1), before(floor.Length - 1) As Double, fixedAt(floor.Length - 1) As Boolean
            For k = 0 To h.Length - 1 : h(k) = top : before(k) = top : Next
            Dim fall = 0.2 * timeStep * timeStep
            For i = 1 To iterations
                Dim moved = 0.0
                For k = 0 To h.Length - 1
                    If fixedAt(k) Then Continue For
                    Dim nowH = h(k)
                    h(k) += (h(k) - before(k)) * 0.99 - fall
                    before(k) = nowH
                Next
                For r = 1 To rigidness
                    For k = 0 To h.Length - 1
                        For Each n In Neighbours(k, cols, rows).Where(Function(m) m > k)
                            Dim d = h(n) - h(k)
                            If Not fixedAt(k) AndAlso Not fixedAt(n) Then
                                h(k) += d / 4 : h(n) -= d / 4
                            ElseIf Not fixedAt(k) Then
                                h(k) += d / 2
                            ElseIf Not fixedAt(n) Then
                                h(n) -= d / 2
                            End If
                        Next
                    Next
                Next
                For k = 0 To h.Length - 1
                    If Not fixedAt(k) AndAlso h(k) <= floor(k) Then h(k) = floor(k) : before(k) = h(k) : fixedAt(k) = True
                    moved = Math.Max(moved, Math.Abs(h(k) - before(k)))
                Next
                If moved < 0.00001 AndAlso i > 1 Then Exit For
            Next

            ' A point is ground when its inverted level is within the threshold of the cloth there (bilinear).
            Using ground As New StreamWriter("ground.txt"), other As New StreamWriter("non-ground.txt")
                Dim count = 0
                For Each p In pts
                    Dim fx = (p(0) - x0) / resolution, fy = (p(1) - y0) / resolution
                    Dim c = Math.Min(cols - 2, CInt(Math.Floor(fx))), r = Math.Min(rows - 2, CInt(Math.Floor(fy)))
                    Dim tx = fx - c, ty = fy - r
                    Dim cloth = (h(r * cols + c) * (1 - tx) + h(r * cols + c + 1) * tx) * (1 - ty) + (h((r + 1) * cols + c) * (1 - tx) + h((r + 1) * cols + c + 1) * tx) * ty
                    Dim line = String.Join(vbTab, p.Select(Function(v) v.ToString("R", CultureInfo.InvariantCulture)))
                    If Math.Abs(-p(2) - cloth) < threshold Then ground.WriteLine(line) : count += 1 Else other.WriteLine(line)
                Next
                Console.WriteLine("Ground points: " & count & ", other points: " & (pts.Count - count) & ".")
            End Using
            Return 0
        End Function

        ''' <summary>The cloth points left, right, below and above cell k.</summary>
        Private Function Neighbours(k As Integer, cols As Integer, rows As Integer) As IEnumerable(Of Integer)
            Dim c = k Mod cols, r = k \ cols, list As New List(Of Integer)
            If c > 0 Then list.Add(k - 1)
            If c < cols - 1 Then list.Add(k + 1)
            If r > 0 Then list.Add(k - cols)
            If r < rows - 1 Then list.Add(k + cols)
            Return list
        End Function
    End Module

End Namespace
