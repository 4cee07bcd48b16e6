Imports NetTopologySuite.Geometries

Namespace AffineTransformBuilderUsage

    ''' <summary>
    ''' Fits a plane transformation to control point pairs by least squares. Helmert (4 parameters):
    ''' x' = A·x − B·y + C, y' = B·x + A·y + D, returned as {A, B, C, D, RSS}. Affine (6):
    ''' x' = A·x + B·y + C, y' = D·x + E·y + F, returned as {A, B, C, D, E, F, RSS}. RSS is the sum
    ''' of the squared residuals.
    ''' </summary>
    Public Class LeastSquaresTransform

        Private ReadOnly inputs As New List(Of Coordinate)
        Private ReadOnly outputs As New List(Of Coordinate)

        Public Sub AddInputOutputPoint(input As Coordinate, output As Coordinate)
            inputs.Add(input)
            outputs.Add(output)
        End Sub

        Public Function GetHelmertTransformation() As Double()
            Dim rows As New List(Of Double()), values As New List(Of Double)
            For i As Integer = 0 To inputs.Count - 1
                rows.Add({inputs(i).X, -inputs(i).Y, 1, 0}) : values.Add(outputs(i).X)
                rows.Add({inputs(i).Y, inputs(i).X, 0, 1}) : values.Add(outputs(i).Y)
            Next
            Return Solve(rows, values)
        End Function

        Public Function GetAffineTransformation() As Double()
            Dim rows As New List(Of Double()), values As New List(Of Double)
            For i As Integer = 0 To inputs.Count - 1
                rows.Add({inputs(i).X, inputs(i).Y, 1, 0, 0, 0}) : values.Add(outputs(i).X)
                rows.Add({0, 0, 0, inputs(i).X, inputs(i).Y, 1}) : values.Add(outputs(i).Y)
            Next
            Return Solve(rows, values)
        End Function

        ''' <summary>
        ''' Solves the normal equations by Gauss-Jordan elimination with partial pivoting and
        ''' appends the residual sum of squares. Too few or degenerate points throw.
        ''' </summary>
        Private Shared Function Solve(rows As List(Of Double()), values As List(Of Double)) As Double()
            Dim n As Integer = rows(0).Length
            If rows.Count < n Then Throw New InvalidOperationException("Not enough point pairs for the transformation.")
            Dim m(n - 1, n) As Double
            For r As Integer = 0 To rows.Count - 1
                For i As Integer = 0 To n - 1
                    For j As Integer = 0 To n - 1
                        m(i, j) += rows(r)(i) * rows(r)(j)
                    Next
                    m(i, n) += rows(r)(i) * values(r)
                Next
            Next
            For col As Integer = 0 To n - 1
                Dim pivot As Integer = col
                For i As Integer = col + 1 To n - 1
                    If Math.Abs(m(i, col)) > Math.Abs(m(pivot, col)) Then pivot = i
                Next
                If Math.Abs(m(pivot, col)) < 1.0E-12 Then Throw New InvalidOperationException("The point pairs do not fix the transformation.")
                For j As Integer = 0 To n
                    Dim t As Double = m(col, j) : m(col, j) = m(pivot, j) : m(pivot, j) = t
                Next
                For i As Integer = 0 To n - 1
                    If i <> col Then
                        Dim f As Double = m(i, col) / m(col, col)
                        For j As Integer = col To n
                            m(i, j) -= f * m(col, j)
                        Next
                    End If
                Next
            Next
            Dim result(n) As Double
            For i As Integer = 0 To n - 1
                result(i) = m(i, n) / m(i, i)
            Next
            For r As Integer = 0 To rows.Count - 1
                Dim fitted As Double = 0
                For j As Integer = 0 To n - 1
                    fitted += rows(r)(j) * result(j)
                Next
                result(n) += (values(r) - fitted) ^ 2
            Next
            Return result
        End Function

    End Class

End Namespace
