' Holds two numeric routines. SolveLeastSquare solves an overdetermined system A·x=b by forming
' AᵀA and Aᵀb and factoring AᵀA in place with symmetric elimination, dropping unknowns whose
' pivots become negligible. SolveLPSumOfSquares1 builds a quadratic program for the
' Extreme.Mathematics solver: it splits each variable into two non-negative parts and orders the
' constraint rows as equalities, then "<=", then negated ">=". It then recombines the two parts of
' each variable into the result. The log writer given to the constructor receives the failure
' messages of the second routine.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices


Namespace CytaBex
<ComVisible(False)>
Friend Class ExtremeSolver

#Region "Class Variables"

    Private my_outputPath As String
    Private my_outputPrefix As String
    ''' <summary>
    ''' This writer must be open whenever SolveLPSumOfSquares1 fails, because both failure paths
    ''' write to it.
    ''' </summary>
    Private my_outputLogWriter As IO.StreamWriter

#End Region

#Region "Constructors"

    Public Sub New(outputPath As String, outputPrefix As String, outputLogWriter As IO.StreamWriter)
        my_outputPath = outputPath
        my_outputPrefix = outputPrefix
        my_outputLogWriter = outputLogWriter
    End Sub

#End Region

#Region "LEAST SQUARE SOLUTION"

    Public Function SolveLeastSquare(ByVal A As Double(,), ByVal b As Double(), Optional ByVal oper As Integer = 0) As Double()
        ' Descp: Least square method for solving an overdetermined system of equations A*x=b
        '        by way of the normal equations.
        ' I/O:   Parameters:
        '          A  - matrix A (row-wise) of the problem A*x=b
        '          b  - vector b (constant terms) of the problem A*x=b
        '          x  - returned vector of the output coefficients
        '          oper - option: 0 to perform both decomposition and substitution
        '                         1 to perform only decomposition
        '                         2 to perform only substitution

        Dim p As Integer
        Dim k As Integer
        Dim kp As Integer
        Dim eps As Double
        Dim q As Double
        Dim R As Double
        Dim Z As Double
        Dim n As Integer
        Dim m As Integer
        ' n and m are upper bounds, so A has n+1 rows and m+1 unknowns, and b must have n+1
        ' entries. A mismatch only shows a message box before processing continues.
        n = UBound(A, 1)
        m = UBound(A, 2)
        ' ata becomes AᵀA, of size (m+1)×(m+1). x first holds Aᵀb and is overwritten in place by
        ' the solution.
        Dim ata(0 To m, 0 To m) As Double
        Dim x(m) As Double
        Dim p1 As Integer
        Dim q1 As Integer
        Dim r1 As Double
        If UBound(b) <> n Then
            MsgBox("error")
        End If

        p1 = 0
        ' Each pass computes the dot products of column p1 with columns p1..m and mirrors them to
        ' keep ata symmetric. Then it forms Aᵀb for that column. Example: A rows [1,0],[1,1],[1,2]
        ' with b=[1,2,3] give ata=[[3,3],[3,5]] and x=[6,8].
        Do While (p1 <= m)
            q1 = p1
            Do While (q1 <= m)
                r1 = 0.0#
                p = 0
                Do While (p <= n)
                    r1 = r1 + A(p, p1) * A(p, q1)
                    p = p + 1
                Loop
                ata(p1, q1) = r1 : ata(q1, p1) = r1
                q1 = q1 + 1
            Loop
            r1 = 0.0#
            p = 0
            Do While (p <= n)
                r1 = r1 + A(p, p1) * b(p) : p = p + 1
            Loop
            x(p1) = r1
            p1 = p1 + 1
        Loop

        If oper <> 2 Then
            ' The tolerance has two passes. The first finds the largest |diagonal|. The second
            ' lowers q to the smallest diagonal still above 1e-12 of that largest. For diagonals 3
            ' and 5, the first pass gives 5e-12 and the final eps is 3e-12.
            q = 0.0#
            k = 0
            Do While (k <= m)
                r1 = Math.Abs(ata(k, k))
                If q < r1 Then q = r1
                k = k + 1
            Loop
            eps = 0.000000000001 * q
            k = 0
            Do While (k <= m)
                R = Math.Abs(ata(k, k))
                If (R > eps) And (q > R) Then q = R
                k = k + 1
            Loop
            eps = 0.000000000001 * q

            k = 0
            Do While (k <= m)
                q = ata(k, k)
                ' The pivot here is the diagonal after earlier elimination steps, tested against
                ' eps from the original diagonals. A negligible pivot has its row and column
                ' cleared and is set to 1, and its unknown to zero, so later steps ignore it and
                ' substitution never divides by zero.
                If (Math.Abs(q) <= eps) Then
                    p = 0
                    Do While (p <= m)
                        ata(p, k) = 0.0#
                        ata(k, p) = 0.0#
                        p = p + 1
                    Loop
                    ata(k, k) = 1.0#
                    x(k) = 0.0#
                Else
                    ' For each later column kp coupled to k, the row entry is divided by the
                    ' pivot. Column kp of the remaining block then has that row's share subtracted
                    ' and is mirrored into row kp. In the example, ata(0,1) becomes 1 and ata(1,1)
                    ' becomes 5-3·1=2.
                    kp = k + 1
                    Do While (kp <= m)
                        If ata(k, kp) <> 0.0# Then
                            R = Math.Abs(ata(kp, kp))
                            ata(k, kp) = ata(k, kp) / q
                            p = kp
                            Do While (p <= m)
                                ata(p, kp) = ata(p, kp) - ata(p, k) * ata(k, kp)
                                ata(kp, p) = ata(p, kp)
                                p = p + 1
                            Loop
                            ' This test is relative to the diagonal before this update. Two
                            ' identical columns of A give ata=[[2,2],[2,2]], and the update drops
                            ' ata(1,1) to 0 ≤ 2e-12, so the second unknown is cleared and fixed at
                            ' zero.
                            If Math.Abs(ata(kp, kp)) <= 0.000000000001 * R Then
                                p = 0
                                Do While (p <= m)
                                    ata(p, kp) = 0.0
                                    ata(kp, p) = 0.0
                                    p = p + 1
                                Loop
                                ata(kp, kp) = 1.0#
                                x(kp) = 0.0#
                            End If
                        End If
                        kp = kp + 1
                    Loop
                End If
                k = k + 1
            Loop
        End If

        ' The forward pass divides each unknown by its pivot and then subtracts its share from
        ' later unknowns using the unscaled lower column. In the example, x becomes [2,2] and then
        ' x(1)=2/2=1.
        If oper <> 1 Then
            k = 0
            Do While (k <= m)
                x(k) = x(k) / ata(k, k)
                p = k + 1
                Do While (p <= m)
                    x(p) = x(p) - ata(p, k) * x(k)
                    p = p + 1
                Loop
                k = k + 1
            Loop
            ' Back substitution starts at m-1 because the last unknown is already final after the
            ' forward pass. It uses the scaled upper-row ratios, so the example gives
            ' x(0)=2-1·1=1, and the result is x=[1,1].
            k = m - 1
            Do While (k >= 0)
                Z = 0.0
                p = k + 1
                Do While (p <= m)
                    Z = Z + ata(k, p) * x(p)
                    p = p + 1
                Loop
                x(k) = x(k) - Z
                k = k - 1
            Loop
        End If

        Return x
    End Function


#End Region

#Region "LINEAR PROGRAM SOLUTION"

    ''' <summary>
    ''' A must have as many columns as C has entries, and constraintSensesStr gives one sense per
    ''' row of A. solverFailed is only ever set to True here, so the caller must reset it before
    ''' each call.
    ''' </summary>
    Public Function SolveLPSumOfSquares1(C As Double(), A As Double(,), b As Double(),
                                         constraintSensesStr As String(),
                                         ByRef solverFailed As Boolean) As Double()
        Dim rtVals As Double()
        Try
            ' Q_Diag is passed to the solver as an all-zero vector of length 2n.
            Dim Q_Diag As Extreme.Mathematics.Vector = Extreme.Mathematics.Vector.Create(New Double(C.Length * 2 - 1) {})
            ' The quadratic matrix is diagonal, with C(i) on both the positive and the negative
            ' copy of variable i, so either sign is weighted the same. For example, C=[2,5] gives
            ' the diagonal [2,5,2,5].
            Dim Q_double As Double(,) = New Double(C.Length * 2 - 1, C.Length * 2 - 1) {}
            For structDOFIdx As Integer = 0 To C.Length - 1
                Q_double(structDOFIdx, structDOFIdx) = C(structDOFIdx)
                Q_double(C.Length + structDOFIdx, C.Length + structDOFIdx) = C(structDOFIdx)
            Next structDOFIdx
            Dim QMatrix As Extreme.Mathematics.Matrix = Extreme.Mathematics.Matrix.Create(Q_double)

            Dim b_col As Double() = New Double(b.Length - 1) {}
            Dim b_colCount As Integer = -1
            ' The row count stays at the full size of A. A row whose sense is none of "=", "<=" or
            ' ">=" is never copied, so trailing rows stay all zero with a zero right-hand side.
            Dim A_Goal_trimmed As Double(,) = New Double(A.GetLength(0) - 1, A.GetLength(1) - 1) {}
            Dim b_rowCount As Integer = -1
            For cntrIdx As Integer = 0 To A.GetLength(0) - 1
                If constraintSensesStr(cntrIdx) = "=" Then
                    b_rowCount += 1
                    b_col(b_rowCount) = b(cntrIdx)
                    For varIdx As Integer = 0 To A.GetLength(1) - 1
                        A_Goal_trimmed(b_rowCount, varIdx) = A(cntrIdx, varIdx)
                    Next varIdx
                End If
            Next cntrIdx
            ' b_colCount is the index of the last equality row, so b_colCount+1 equality rows are
            ' passed to the solver; with no equalities this gives 0.
            b_colCount = b_rowCount
            For cntrIdx As Integer = 0 To A.GetLength(0) - 1
                If constraintSensesStr(cntrIdx) = "<=" Then
                    b_rowCount += 1
                    b_col(b_rowCount) = b(cntrIdx)
                    For varIdx As Integer = 0 To A.GetLength(1) - 1
                        A_Goal_trimmed(b_rowCount, varIdx) = A(cntrIdx, varIdx)
                    Next varIdx
                End If
            Next cntrIdx
            For cntrIdx As Integer = 0 To A.GetLength(0) - 1
                If constraintSensesStr(cntrIdx) = ">=" Then
                    b_rowCount += 1
                    ' Negating both sides turns a·x ≥ b into −a·x ≤ −b, so every inequality row
                    ' reaches the solver as "<=".
                    b_col(b_rowCount) = -b(cntrIdx)
                    For varIdx As Integer = 0 To A.GetLength(1) - 1
                        A_Goal_trimmed(b_rowCount, varIdx) = -A(cntrIdx, varIdx)
                    Next varIdx
                End If
            Next cntrIdx

            'Double the number of variables to represent negative values
            Dim A_Double As Double(,) = New Double(A_Goal_trimmed.GetLength(0) - 1, A_Goal_trimmed.GetLength(1) * 2 - 1) {}
            ' A_Double is [A | −A], so each variable is expressed as u − v with u and v in
            ' separate columns.
            For cntrIdx As Integer = 0 To A_Goal_trimmed.GetLength(0) - 1
                For varIdx As Integer = 0 To A_Goal_trimmed.GetLength(1) - 1
                    A_Double(cntrIdx, varIdx) = A_Goal_trimmed(cntrIdx, varIdx)
                    A_Double(cntrIdx, A_Goal_trimmed.GetLength(1) + varIdx) = -A_Goal_trimmed(cntrIdx, varIdx)
                Next varIdx
            Next cntrIdx

            Dim quadProg As New Extreme.Mathematics.Optimization.LinearProgramming.QuadraticProgram(Q_Diag, QMatrix,
                                                                                                         Extreme.Mathematics.Matrix.Create(A_Double),
                                                                                                         Extreme.Mathematics.Vector.Create(b_col), b_colCount + 1)
            Dim rtVector As Extreme.Mathematics.Vector = CType(quadProg.Solve(), Extreme.Mathematics.Vector)
            If rtVector IsNot Nothing Then
                ReDim rtVals(0 To C.Length - 1)
                For varIdx As Integer = 0 To C.Length - 1
                    ' Each variable is rebuilt as its positive part minus its negative part; for
                    ' example, a solver vector [3,0,0,1.5] gives [3,-1.5].
                    rtVals(varIdx) = rtVector(varIdx) - rtVector(C.Length + varIdx)
                Next varIdx
            Else
                ' When the solver returns no vector, the result is all zeros of length C.Length
                ' and solverFailed is raised.
                ReDim rtVals(0 To C.Length - 1)
                solverFailed = True
                my_outputLogWriter.WriteLine()
                my_outputLogWriter.WriteLine("No solution found!")
            End If
        Catch ex As Exception
            ' Any exception is caught and produces the same all-zero result and failure flag, with
            ' the exception message written to the log.
            ReDim rtVals(0 To C.Length - 1)
            solverFailed = True
            Dim errMsg As String = String.Format("{0}An error occurred in the optimization solver.{0}",
                                                  Environment.NewLine)
            errMsg += "Error Message: " & ex.Message
            my_outputLogWriter.WriteLine(errMsg)
        End Try

        Return rtVals
    End Function

#End Region

End Class
End Namespace
