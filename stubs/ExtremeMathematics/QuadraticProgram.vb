' Stand-in for Extreme.Mathematics (commercial maths library, not served by any registry):
' its quadratic program solver, as 016_CytaBex calls it.

Namespace Optimization.LinearProgramming

    ''' <summary>
    ''' Minimises ½·xᵀQx + cᵀx over x ≥ 0 subject to A·x = b on the first numberOfEqualities rows
    ''' and A·x ≤ b on the others. Q must be positive definite. Solved by the dual active-set
    ''' method of Goldfarb and Idnani: start at the unconstrained minimum, add the most violated
    ''' constraint, drop an active one whose multiplier would turn negative, until none is violated.
    ''' </summary>
    Public Class QuadraticProgram
        Private ReadOnly _c As Vector
        Private ReadOnly _q As Matrix
        Private ReadOnly _a As Matrix
        Private ReadOnly _b As Vector
        Private ReadOnly _numberOfEqualities As Integer

        Public Sub New(ByVal linearTerm As Vector, ByVal quadraticTerm As Matrix,
                       ByVal constraintMatrix As Matrix, ByVal rightHandSide As Vector,
                       ByVal numberOfEqualities As Integer)
            If quadraticTerm.RowCount <> linearTerm.Length OrElse quadraticTerm.ColumnCount <> linearTerm.Length Then
                Throw New ArgumentException("The quadratic term must be square with one row per variable.")
            End If
            If constraintMatrix.RowCount <> rightHandSide.Length OrElse
               (constraintMatrix.RowCount > 0 AndAlso constraintMatrix.ColumnCount <> linearTerm.Length) Then
                Throw New ArgumentException("The constraint matrix does not fit the variables or the right-hand side.")
            End If
            _c = linearTerm
            _q = quadraticTerm
            _a = constraintMatrix
            _b = rightHandSide
            _numberOfEqualities = numberOfEqualities
        End Sub

        ''' <summary>
        ''' Returns the minimising x, or Nothing when the constraints admit no solution.
        ''' </summary>
        Public Function Solve() As Vector
            Dim n As Integer = _c.Length
            Dim gInv As Double(,) = Invert(_q, n)

            ' Every constraint as normal·x ≥ rhs (inequalities) or normal·x = rhs (equalities).
            Dim normals As New List(Of Double())
            Dim rhs As New List(Of Double)
            For row As Integer = 0 To _a.RowCount - 1
                Dim normal(n - 1) As Double
                Dim sign As Double = If(row < _numberOfEqualities, 1.0, -1.0)
                For j As Integer = 0 To n - 1
                    normal(j) = sign * _a(row, j)
                Next
                normals.Add(normal)
                rhs.Add(sign * _b(row))
            Next
            For j As Integer = 0 To n - 1
                Dim normal(n - 1) As Double
                normal(j) = 1.0
                normals.Add(normal)
                rhs.Add(0.0)
            Next
            Dim eqCount As Integer = Math.Min(_numberOfEqualities, _a.RowCount)

            ' Unconstrained minimum.
            Dim x As Double() = MatVec(gInv, _c.ToArray(), n)
            For j As Integer = 0 To n - 1
                x(j) = -x(j)
            Next

            Dim active As New List(Of Integer)
            Dim u As New List(Of Double)
            Dim z As Double() = Nothing
            Dim r As Double() = Nothing

            ' Equalities first, each with a full step.
            For k As Integer = 0 To eqCount - 1
                Directions(gInv, n, normals, active, normals(k), z, r)
                Dim zn As Double = Dot(z, normals(k))
                Dim gap As Double = rhs(k) - Dot(normals(k), x)
                If Math.Abs(zn) <= 0.000000000001 * Math.Max(1.0, Dot(normals(k), normals(k))) Then
                    ' Dependent on the equalities already taken: redundant if met, else no solution.
                    If Math.Abs(gap) > Tolerance(normals(k), x, rhs(k)) Then Return Nothing
                    Continue For
                End If
                Dim t As Double = gap / zn
                For j As Integer = 0 To n - 1
                    x(j) += t * z(j)
                Next
                For i As Integer = 0 To active.Count - 1
                    u(i) -= t * r(i)
                Next
                active.Add(k)
                u.Add(t)
            Next

            Dim maxSteps As Integer = 100 * (normals.Count + n + 1)
            Dim steps As Integer = 0
            Do
                ' Most violated inequality.
                Dim p As Integer = -1
                Dim worst As Double = 0.0
                For k As Integer = eqCount To normals.Count - 1
                    If active.Contains(k) Then Continue For
                    Dim s As Double = Dot(normals(k), x) - rhs(k)
                    If s < -Tolerance(normals(k), x, rhs(k)) AndAlso s < worst Then
                        worst = s
                        p = k
                    End If
                Next
                If p < 0 Then Exit Do

                Dim up As Double = 0.0
                Do
                    steps += 1
                    If steps > maxSteps Then Return Nothing

                    Directions(gInv, n, normals, active, normals(p), z, r)
                    ' Partial step: the largest that keeps the active inequalities' multipliers ≥ 0.
                    Dim t1 As Double = Double.PositiveInfinity
                    Dim l As Integer = -1
                    For i As Integer = 0 To active.Count - 1
                        If active(i) >= eqCount AndAlso r(i) > 0.000000000001 Then
                            If u(i) / r(i) < t1 Then
                                t1 = u(i) / r(i)
                                l = i
                            End If
                        End If
                    Next
                    ' Full step: the one that makes constraint p hold with equality.
                    Dim t2 As Double = Double.PositiveInfinity
                    Dim zNorm As Double = Math.Sqrt(Dot(z, z))
                    Dim pNorm As Double = Math.Sqrt(Dot(MatVec(gInv, normals(p), n), normals(p)))
                    If zNorm > 0.000000001 * Math.Max(pNorm, 0.000000000001) Then
                        t2 = (rhs(p) - Dot(normals(p), x)) / Dot(z, normals(p))
                    End If
                    Dim t As Double = Math.Min(t1, t2)
                    If Double.IsPositiveInfinity(t) Then Return Nothing

                    For i As Integer = 0 To active.Count - 1
                        u(i) -= t * r(i)
                    Next
                    up += t
                    If Double.IsPositiveInfinity(t2) Then
                        ' Dual step only.
                        active.RemoveAt(l)
                        u.RemoveAt(l)
                        Continue Do
                    End If
                    For j As Integer = 0 To n - 1
                        x(j) += t * z(j)
                    Next
                    If t2 <= t1 Then
                        active.Add(p)
                        u.Add(up)
                        Exit Do
                    End If
                    active.RemoveAt(l)
                    u.RemoveAt(l)
                Loop
            Loop

            Return Vector.Create(x)
        End Function

        Private Shared Function Tolerance(ByVal normal As Double(), ByVal x As Double(), ByVal rhs As Double) As Double
            Dim size As Double = Math.Abs(rhs)
            For j As Integer = 0 To x.Length - 1
                size = Math.Max(size, Math.Abs(normal(j) * x(j)))
            Next
            Return 0.000000001 * Math.Max(1.0, size)
        End Function

        ''' <summary>
        ''' For the active normals N: z = (G⁻¹ − G⁻¹N(NᵀG⁻¹N)⁻¹NᵀG⁻¹)·np is the primal step and
        ''' r = (NᵀG⁻¹N)⁻¹NᵀG⁻¹·np the change of the active multipliers.
        ''' </summary>
        Private Shared Sub Directions(ByVal gInv As Double(,), ByVal n As Integer, ByVal normals As List(Of Double()),
                                      ByVal active As List(Of Integer), ByVal np As Double(),
                                      ByRef z As Double(), ByRef r As Double())
            Dim gnp As Double() = MatVec(gInv, np, n)
            Dim q As Integer = active.Count
            r = New Double(q - 1) {}
            If q = 0 Then
                z = gnp
                Return
            End If
            Dim w(q - 1)() As Double
            For i As Integer = 0 To q - 1
                w(i) = MatVec(gInv, normals(active(i)), n)
            Next
            Dim m(q - 1, q - 1) As Double
            Dim rhsv(q - 1) As Double
            For i As Integer = 0 To q - 1
                For k As Integer = 0 To q - 1
                    m(i, k) = Dot(normals(active(i)), w(k))
                Next
                rhsv(i) = Dot(w(i), np)
            Next
            r = SolveLinear(m, rhsv, q)
            z = gnp
            For i As Integer = 0 To q - 1
                For j As Integer = 0 To n - 1
                    z(j) -= w(i)(j) * r(i)
                Next
            Next
        End Sub

        Private Shared Function Dot(ByVal a As Double(), ByVal b As Double()) As Double
            Dim s As Double = 0.0
            For i As Integer = 0 To a.Length - 1
                s += a(i) * b(i)
            Next
            Return s
        End Function

        Private Shared Function MatVec(ByVal m As Double(,), ByVal v As Double(), ByVal n As Integer) As Double()
            Dim result(n - 1) As Double
            For i As Integer = 0 To n - 1
                Dim s As Double = 0.0
                For j As Integer = 0 To n - 1
                    s += m(i, j) * v(j)
                Next
                result(i) = s
            Next
            Return result
        End Function

        ''' <summary>
        ''' Gaussian elimination with partial pivoting on a copy of m.
        ''' </summary>
        Private Shared Function SolveLinear(ByVal m As Double(,), ByVal v As Double(), ByVal n As Integer) As Double()
            Dim a(n - 1, n) As Double
            For i As Integer = 0 To n - 1
                For j As Integer = 0 To n - 1
                    a(i, j) = m(i, j)
                Next
                a(i, n) = v(i)
            Next
            For col As Integer = 0 To n - 1
                Dim pivot As Integer = col
                For i As Integer = col + 1 To n - 1
                    If Math.Abs(a(i, col)) > Math.Abs(a(pivot, col)) Then pivot = i
                Next
                If a(pivot, col) = 0.0 Then Throw New ArithmeticException("Singular matrix.")
                If pivot <> col Then
                    For j As Integer = 0 To n
                        Dim tmp As Double = a(col, j) : a(col, j) = a(pivot, j) : a(pivot, j) = tmp
                    Next
                End If
                For i As Integer = 0 To n - 1
                    If i <> col Then
                        Dim f As Double = a(i, col) / a(col, col)
                        If f <> 0.0 Then
                            For j As Integer = col To n
                                a(i, j) -= f * a(col, j)
                            Next
                        End If
                    End If
                Next
            Next
            Dim x(n - 1) As Double
            For i As Integer = 0 To n - 1
                x(i) = a(i, n) / a(i, i)
            Next
            Return x
        End Function

        Private Shared Function Invert(ByVal q As Matrix, ByVal n As Integer) As Double(,)
            Dim inv(n - 1, n - 1) As Double
            Dim m(n - 1, n - 1) As Double
            For i As Integer = 0 To n - 1
                For j As Integer = 0 To n - 1
                    m(i, j) = q(i, j)
                Next
            Next
            For col As Integer = 0 To n - 1
                Dim e(n - 1) As Double
                e(col) = 1.0
                Dim x As Double() = SolveLinear(m, e, n)
                For i As Integer = 0 To n - 1
                    inv(i, col) = x(i)
                Next
            Next
            Return inv
        End Function
    End Class

End Namespace
