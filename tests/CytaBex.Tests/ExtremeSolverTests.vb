Imports CytaBex
Imports Xunit

Public Class ExtremeSolverTests
    <Fact>
    Public Sub LeastSquaresWithTwoEqualColumnsDropsOneAndFitsTheOther()
        ' Two loads with the same response: the second column is dropped (zero), the first fits b.
        Dim x = New ExtremeSolver("", "", Nothing).SolveLeastSquare({{1.0, 1.0}, {2.0, 2.0}, {3.0, 3.0}}, {1.0, 2.0, 3.0})
        Assert.Equal(1.0, x(0), 9)
        Assert.Equal(0.0, x(1), 9)
    End Sub
End Class
