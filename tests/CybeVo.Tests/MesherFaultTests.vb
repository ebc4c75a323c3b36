Imports Xunit
Imports CybeVo

''' <summary>
''' Meshes slabs through Class1 and checks what the mesher reports beside the geometry.
''' </summary>
Public Class MesherFaultTests

    ' The hole is joined to the outline by a cut. The cut's end on the outline lies on line 1, not
    ' on a given point, and the cut's other nodes lie inside the slab.
    <Fact>
    Public Sub NodeTypesOfASlabWithAHoleFollowTheInput()
        Dim s As New MesherTests.SlabInput
        Dim p1 = s.Point(0, 0), p2 = s.Point(10, 0), p3 = s.Point(10, 6), p4 = s.Point(0, 6)
        s.Row(1, 0, s.LoopOf(1.0, p1, p2, p3, p4))
        Dim h1 = s.Point(3, 2), h2 = s.Point(5, 2), h3 = s.Point(5, 4), h4 = s.Point(3, 4)
        s.Row(1, 1, s.LoopOf(1.0, h1, h2, h3, h4))
        Dim m = MesherTests.NewMesher(1.0)
        Dim retC() As Integer = Nothing
        Assert.True(s.Mesh(m, retC), "return code " & retC(1))
        Dim given = Enumerable.Range(1, s.X.Count - 1)
        For i = 1 To m.NumberNodes
            Dim x = m.CordX(i), y = m.CordY(i)
            Dim onOutline = x < 0.000001 OrElse y < 0.000001 OrElse x > 9.999999 OrElse y > 5.999999
            Dim onHole = x > 2.999999 AndAlso x < 5.000001 AndAlso y > 1.999999 AndAlso y < 4.000001 AndAlso
                         (x < 3.000001 OrElse x > 4.999999 OrElse y < 2.000001 OrElse y > 3.999999)
            Dim expected = If(given.Any(Function(k) Math.Abs(s.X(k) - x) + Math.Abs(s.Y(k) - y) < 0.000001), 1, If(onOutline OrElse onHole, 2, 3))
            Assert.True(expected = m.NodeType(i), $"node {i} at ({x}, {y}) has type {m.NodeType(i)}")
        Next
    End Sub

End Class
