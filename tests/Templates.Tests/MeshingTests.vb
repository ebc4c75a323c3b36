Imports Xunit
Imports ZENLELIX.ExtendedTemplates
Imports ZENLELIX.NAUtil.Gr3D

''' <summary>The template meshes of xMeshing: graded rectangles conform, arc-cut rectangles stay in their bounds.</summary>
Public Class MeshingTests
    Private Shared Function Points(ByVal m As cGMEntities) As List(Of sPoint3D)
        Dim all As New List(Of sPoint3D)
        For i = 1 To m.Count
            If TypeOf m(i) Is cGMPolygon Then all.AddRange(DirectCast(m(i), cGMPolygon).Points)
        Next
        Return all
    End Function

    <Theory>
    <InlineData(True, 8, 4)>
    <InlineData(True, 4, 8)>
    <InlineData(False, 8, 4)>
    <InlineData(False, 4, 8)>
    Public Sub GradedStripAndGridShareTheNodesOfTheirCommonEdge(ByVal atStart As Boolean, ByVal h1 As Integer, ByVal h2 As Integer)
        ' 10 x 6 in 10 columns: the graded strip is 4 wide, so it meets the grid at x = -1 (start) or 1 (end).
        Dim m = xMeshing.MeshRectangleGradedAlongH(10.0, 6.0, 10, h1, h2, atStart, 0.1)
        Dim xi As Double = If(atStart, -1.0, 1.0)
        Dim strip As New SortedSet(Of Double), grid As New SortedSet(Of Double)
        For i = 1 To m.Count
            Dim p = DirectCast(m(i), cGMPolygon).Points
            Dim inStrip = (p.Average(Function(q) q.X) < xi) = atStart
            For Each q In p.Where(Function(v) Math.Abs(v.X - xi) < 0.000001)
                If inStrip Then strip.Add(Math.Round(q.Y, 6)) Else grid.Add(Math.Round(q.Y, 6))
            Next
        Next
        Assert.Equal(strip, grid)
    End Sub

    <Fact>
    Public Sub RectangleCutByASmallArcKeepsItsWidth()
        ' A radius under half the height becomes a half circle whose ends meet the rectangle's corners.
        Dim pts = Points(xMeshing.MeshRectangleCutByArc(10.0, 6.0, 2.0, 10, 6, 0.1))
        Assert.Equal(5.0, pts.Max(Function(p) Math.Abs(p.X)), 6)
    End Sub
End Class
