''' <summary>
''' Fits quadratic least-squares polynomials to a list of 2D points and turns each pair of
''' neighbouring points into an IP segment, marked straight or curve. GetAlignment measures the
''' chord between neighbours and turns the running length into a parameter that goes from 0 at the
''' first point to 1 at the last. It then gets coefficients from LeastSquaresFit, which builds a
''' Vandermonde matrix and solves it through MatrixQR and MatrixTranspose. For each segment the
''' tangent bearing from the fitted derivative is compared with the chord bearing, and any
''' difference becomes a radius through the chord formula. Segment lengths in the result are
''' fractions of the whole length, not distances.
''' </summary>
Public Class AJEBBestFitAlignment
    Private ReadOnly _points As List(Of ardLibraries.AJEBGeom.point)
    Private ReadOnly _radii As List(Of Double)

    Public Sub New(ByVal points As List(Of ardLibraries.AJEBGeom.point), Optional ByVal radii As List(Of Double) = Nothing)
        _points = points
        _radii = radii
    End Sub

    Private Function FitPolynomial(ByVal points As List(Of ardLibraries.AJEBGeom.point), ByVal degree As Integer) As Double()
        Dim n As Integer = points.Count
        Dim A(n - 1, degree) As Double
        Dim b(n - 1, 0) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To 0
                b(i, j) = points(i).Y
            Next
        Next
        Dim qr As Tuple(Of Double(,), Double(,)) = QRDecomposition(A)
        Dim q As Double(,) = qr.Item1
        Dim r As Double(,) = qr.Item2
        Dim qt As Double(,) = MatrixMultiply(MatrixTranspose(q), b)
        Dim x As Double() = MatrixSolve(r, qt)
        Return x
    End Function

    Private Function QRDecomposition(ByVal A As Double(,)) As Tuple(Of Double(,), Double(,))
        Dim m As Integer = A.GetLength(0)
        Dim n As Integer = A.GetLength(1)
        Dim Q(m - 1, n - 1) As Double
        Dim R(n - 1, n - 1) As Double
        Dim v(m - 1) As Double
        For k As Integer = 0 To n - 1
            Dim normx As Double = 0
            For i As Integer = k To m - 1
                normx = Math.Sqrt(Math.Pow(normx, 2) + Math.Pow(A(i, k), 2))
            Next
            R(k, k) = normx
            If A(k, k) >= 0 Then
                v(k) = -normx
            Else
                v(k) = normx
            End If
            For i As Integer = k + 1 To m - 1
                v(i) = A(i, k)
            Next
            v(k) = v(k) + A(k, k)
            For j As Integer = k To n - 1
                Dim s As Double = 0
                For i As Integer = k To m - 1
                    s += v(i) * A(i, j)
                Next
                Dim vDotvj As Double = 2 * s / Math.Pow(normx, 2)
                For i As Integer = k To m - 1
                    A(i, j) -= vDotvj * v(i)
                Next
            Next
            For i As Integer = 0 To m - 1
                Dim s As Double = 0
                For j As Integer = k To n - 1
                    s += A(i, j) * v(j)
                Next
                Q(i, k) = s / Math.Pow(normx, 2)
            Next
        Next
        Return Tuple.Create(Q, R)
    End Function


    ''' <summary>
    ''' Distances use only X and Y. A list with fewer than two points gives an empty list.
    ''' </summary>
    Private Function GetSegmentLengths(ByVal points As List(Of ardLibraries.AJEBGeom.point)) As List(Of Double)
        Dim segmentLengths As New List(Of Double)()
        For i As Integer = 1 To points.Count - 1
            Dim length As Double = Math.Sqrt(Math.Pow(points(i).X - points(i - 1).X, 2) + Math.Pow(points(i).Y - points(i - 1).Y, 2))
            segmentLengths.Add(length)
        Next
        Return segmentLengths
    End Function

    ''' <summary>
    ''' Coefficients are in ascending powers, so coeffs {1, 2, 3} at x = 2 gives 1 + 4 + 12 = 17. An
    ''' empty array gives 0.
    ''' </summary>
    Private Function EvaluatePolynomial(ByVal coeffs As Double(), ByVal x As Double) As Double
        Dim result As Double = 0
        For i As Integer = 0 To coeffs.Length - 1
            result += coeffs(i) * Math.Pow(x, i)
        Next
        Return result
    End Function

    Private Function GetCircleCenter(ByVal p1 As ardLibraries.AJEBGeom.point, ByVal p2 As ardLibraries.AJEBGeom.point, ByVal r As Double) As ardLibraries.AJEBGeom.point
        Dim dx As Double = p2.X - p1.X
        Dim dy As Double = p2.Y - p1.Y
        Dim d As Double = Math.Sqrt(Math.Pow(dx, 2) + Math.Pow(dy, 2))
        Dim alpha As Double = Math.Asin(dx / d)
        Dim beta As Double = r * Math.Tan((Math.PI / 2) - alpha)
        Dim cx As Double = p1.X + dx / 2 - beta * dy / d
        Dim cy As Double = p1.Y + dy / 2 + beta * dx / d
        Return New ardLibraries.AJEBGeom.point(cx, cy)

    End Function
    ''' <summary>
    ''' Gram–Schmidt: each column of A is copied, has its projections on the earlier unit columns
    ''' removed, and is then scaled to unit length, with that length stored on R's diagonal. A is
    ''' only read, never changed.
    ''' </summary>
    Private Function MatrixQR(ByVal A As Double(,)) As Tuple(Of Double(,), Double(,))
        Dim m As Integer = A.GetLength(0)
        Dim n As Integer = A.GetLength(1)
        Dim Q(m - 1, n - 1) As Double
        Dim R(n - 1, n - 1) As Double
        For j As Integer = 0 To n - 1
            Dim norm As Double
            For i As Integer = 0 To m - 1
                Q(i, j) = A(i, j)
            Next
            ' Orthogonalize the jth column of Q with respect to the previous columns
            For k As Integer = 0 To j - 1
                ' The dot product uses the partly reduced column, so each earlier projection is
                ' taken from what remains after the previous ones.
                Dim dot As Double = 0
                For i As Integer = 0 To m - 1
                    dot += Q(i, j) * Q(i, k)
                Next
                For i As Integer = 0 To m - 1
                    Q(i, j) -= dot * Q(i, k)
                Next
            Next

            ' Normalize the jth column of Q
            norm = 0
            For i As Integer = 0 To m - 1
                norm += Math.Pow(Q(i, j), 2)
            Next
            norm = Math.Sqrt(norm)

            ' A column that reduces to exactly zero keeps R(j,j) = 0 and is left unscaled, which
            ' avoids dividing by zero here.
            If norm = 0 Then
                R(j, j) = 0
            Else
                R(j, j) = norm
                For i As Integer = 0 To m - 1
                    Q(i, j) /= norm
                Next
            End If
        Next

        Return Tuple.Create(Q, R)
    End Function
    Private Function MatrixSolve(ByVal A As Double(,), ByVal B As Double(,)) As Double()
        Dim n As Integer = A.GetLength(0)
        Dim m As Integer = A.GetLength(1)
        Dim C As Double(,) = New Double(n - 1, m + 1) {}

        ' Augment A with B
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To m - 1
                C(i, j) = A(i, j)
            Next
            C(i, m) = B(i, 0)
        Next

        ' Perform Gaussian elimination
        For j As Integer = 0 To m - 1
            ' Find pivot row
            Dim pivot As Integer = j
            For i As Integer = j + 1 To n - 1
                If Math.Abs(C(i, j)) > Math.Abs(C(pivot, j)) Then
                    pivot = i
                End If
            Next

            ' Swap rows if necessary
            If pivot <> j Then
                For k As Integer = j To m
                    Dim temp As Double = C(j, k)
                    C(j, k) = C(pivot, k)
                    C(pivot, k) = temp
                Next
            End If

            ' Eliminate below pivot
            For i As Integer = j + 1 To n - 1
                Dim factor As Double = C(i, j) / C(j, j)
                For k As Integer = j + 1 To m
                    C(i, k) -= factor * C(j, k)
                Next
                C(i, j) = 0
            Next
        Next

        ' Back substitute
        Dim x(m - 1) As Double
        For i As Integer = m - 1 To 0 Step -1
            Dim sum As Double = 0
            For j As Integer = i + 1 To m - 1
                sum += C(i, j) * x(j)
            Next
            x(i) = (C(i, m) - sum) / C(i, i)
        Next

        Return x
    End Function
    Private Function MatrixMultiply(ByVal A As Double(,), ByVal B As Double(,)) As Double(,)
        Dim rowsA As Integer = A.GetLength(0)
        Dim colsB As Integer = B.GetLength(1)
        Dim colsA As Integer = A.GetLength(1)
        Dim C(rowsA - 1, colsB - 1) As Double

        For i As Integer = 0 To rowsA - 1
            For j As Integer = 0 To colsB - 1
                For k As Integer = 0 To colsA - 1
                    C(i, j) += A(i, k) * B(k, j)
                Next
            Next
        Next

        Return C
    End Function

    ''' <summary>
    ''' Returns a new cols-by-rows array and leaves A unchanged.
    ''' </summary>
    Private Function MatrixTranspose(ByVal A As Double(,)) As Double(,)
        Dim rows As Integer = A.GetLength(0)
        Dim cols As Integer = A.GetLength(1)
        Dim B(cols - 1, rows - 1) As Double

        For i As Integer = 0 To rows - 1
            For j As Integer = 0 To cols - 1
                B(j, i) = A(i, j)
            Next
        Next

        Return B
    End Function

    ''' <summary>
    ''' Fits Y as a polynomial in X of degree n and returns n + 1 coefficients in ascending powers,
    ''' the order EvaluatePolynomial expects.
    ''' </summary>
    Private Function LeastSquaresFit(ByVal points As List(Of ardLibraries.AJEBGeom.point), ByVal n As Integer) As Double()
        Dim m As Integer = points.Count
        Dim A(m - 1, n) As Double
        Dim b(m - 1) As Double

        For i As Integer = 0 To m - 1
            Dim xValue As Double = points(i).X
            Dim y As Double = points(i).Y
            For j As Integer = 0 To n
                ' Row i is 1, x, x², …, xⁿ, so a point with X = 2 and n = 2 gives the row 1, 2, 4.
                A(i, j) = Math.Pow(xValue, j)
            Next
            b(i) = y
        Next

        Dim qr As Tuple(Of Double(,), Double(,)) = MatrixQR(A)
        ' Transposing Q lets the loop below form Qᵀb by walking along row i of the transpose.
        Dim q As Double(,) = MatrixTranspose(qr.Item1)
        Dim r As Double(,) = qr.Item2

        Dim qTb(n) As Double

        For i As Integer = 0 To n
            Dim sum As Double = 0
            For j As Integer = 0 To m - 1
                sum += q(i, j) * b(j)
            Next
            qTb(i) = sum
        Next

        Dim x(n) As Double

        ' Back-substitution divides by R's diagonal. Because this is Double arithmetic, a zero
        ' there gives Infinity or NaN rather than an exception.
        For i As Integer = n - 1 To 0 Step -1
            Dim sum As Double = 0
            For j As Integer = i + 1 To n
                sum += r(i, j) * x(j)
            Next
            x(i) = (qTb(i) - sum) / r(i, i)
        Next

        Return x
    End Function

    ''' <summary>
    ''' Plain total of the list, and 0 for an empty list.
    ''' </summary>
    Private Function sum(ByVal segmentLengths As List(Of Double)) As Double
        Dim total As Double = 0
        For i As Integer = 0 To segmentLengths.Count() - 1
            total += segmentLengths(i)
        Next
        Return total
    End Function

    ''' <summary>
    ''' Each IP runs from points(i) to points(i + 1), so n points give n − 1 segments in input
    ''' order.
    ''' </summary>
    Public Function GetAlignment(points As List(Of ardLibraries.AJEBGeom.point)) As List(Of IP)
        ' Calculate the segment lengths
        Dim segmentLengths = GetSegmentLengths(points)

        ' Calculate the total length of the road
        Dim totalLength = sum(segmentLengths)

        ' Determine the x-coordinates of the control points for the polynomials
        Dim xControlPoints(points.Count - 1) As Double
        ' The parameter for point j is the running share of total length. For example, segments of
        ' 3 and 4 give 0, 3/7 ≈ 0.4286 and 1. If every point coincides, totalLength is 0 and the
        ' shares become NaN.
        For j As Integer = 1 To points.Count - 1
            xControlPoints(j) = xControlPoints(j - 1) + (segmentLengths(j - 1) / totalLength)
        Next

        ' Fit a polynomial to the x and y coordinates of the control points
        Dim xCoeffs = LeastSquaresFit(points, 2)
        Dim yCoeffs = LeastSquaresFit(points, 2)

        Dim IPs As List(Of IP) = New List(Of IP)()
        Dim i As Integer = 0
        While i < points.Count() - 1
            Dim p1 = points(i)
            Dim p2 = points(i + 1)
            ' Normalised like the control parameters, so Length is a fraction of the whole path.
            Dim pointLength As Double = segmentLengths(i) / totalLength
            Dim xPos As Double = EvaluatePolynomial(xCoeffs, xControlPoints(i))
            Dim yPos As Double = EvaluatePolynomial(yCoeffs, xControlPoints(i))
            Dim pointsBearing As Double = Math.Atan2(p2.Y - p1.Y, p2.X - p1.X)
            ' The derivative of c0 + c1·t + c2·t² is c1 + 2·c2·t. Atan2 of the two derivatives
            ' gives the tangent direction at the start of the segment.
            Dim bearing As Double = Math.Atan2(yCoeffs(1) + 2 * yCoeffs(2) * xControlPoints(i), xCoeffs(1) + 2 * xCoeffs(2) * xControlPoints(i))
            ' Within 0.001 radians of the chord direction the segment counts as straight and gets
            ' no radius.
            If (Math.Abs(pointsBearing - bearing) < 0.001) Then
                IPs.Add(New IP() With {
                    .Type = IPType.Straight,
                    .Length = pointLength,
                    .StartPoint = p1,
                    .EndPoint = p2
                })
            Else
                ' Uses the chord relation c = 2R·sin(θ/2), with θ the bearing difference. For
                ' example, length 0.1 and θ = 0.2 give 0.1 / (2·sin 0.1) ≈ 0.501. The radius takes
                ' the sign of θ.
                Dim radius As Double = pointLength / (2 * Math.Sin((bearing - pointsBearing) / 2))
                IPs.Add(New IP() With {
                    .Type = IPType.Curve,
                    .Radius = radius,
                    .Length = pointLength,
                    .StartPoint = p1,
                    .EndPoint = p2
                })
            End If
            i += 1
        End While
        Return IPs
    End Function

End Class

''' <summary>
''' Radius stays Nothing on straight segments. StartPoint and EndPoint are the input points
''' themselves, not fitted positions.
''' </summary>
Public Class IP
    Public Property Type As IPType
    Public Property Length As Double
    Public Property Radius As Double?
    Public Property StartPoint As ardLibraries.AJEBGeom.point
    Public Property EndPoint As ardLibraries.AJEBGeom.point

End Class
