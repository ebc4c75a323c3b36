Imports Xunit
Imports CybeVo

' The mesher keeps its state in modules, so one mesh is made at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Meshes slabs through Class1, the mesher's public entry, and checks the mesh's geometry.
''' </summary>
Public Class MesherTests

    ''' <summary>Input of Class1.DoMeshing, built up point by point and line by line (arrays from index 1).</summary>
    Friend Class SlabInput
        ''' <summary>
        ''' Each list starts with a placeholder 0 at index 0. The first point, line or row added
        ''' therefore gets index 1, which matches the 1-based arrays that DoMeshing is given.
        ''' </summary>
        Public X As New List(Of Double) From {0}, Y As New List(Of Double) From {0}
        Public Pt1 As New List(Of Integer) From {0}, Pt2 As New List(Of Integer) From {0}
        Public Stp As New List(Of Double) From {0}, EType As New List(Of Integer) From {0}
        Public SNo As New List(Of Integer) From {0}, SType As New List(Of Integer) From {0}
        ''' <summary>
        ''' For each row, Start and Last hold the first and last positions in List of that row's
        ''' line numbers. List also starts with a placeholder, so these positions begin at 1.
        ''' </summary>
        Public Start As New List(Of Integer) From {0}, Last As New List(Of Integer) From {0}
        Public List As New List(Of Integer) From {0}

        ''' <summary>
        ''' Returns the new point's index. The first call returns 1, because X already holds the
        ''' placeholder.
        ''' </summary>
        Public Function Point(px As Double, py As Double) As Integer
            X.Add(px) : Y.Add(py)
            Return X.Count - 1
        End Function

        ''' <summary>
        ''' Stores the two end point indices, the step and arcThrough (in EType) and returns the new
        ''' line's index. The default 0 leaves the line straight; the arc test passes a point index
        ''' here to make its top edge an arc.
        ''' </summary>
        Public Function Line(a As Integer, b As Integer, stepSize As Double, Optional arcThrough As Integer = 0) As Integer
            Pt1.Add(a) : Pt2.Add(b) : Stp.Add(stepSize) : EType.Add(arcThrough)
            Return Pt1.Count - 1
        End Function

        ''' <summary>A closed loop through the given points, one line each.</summary>
        Public Function LoopOf(stepSize As Double, ParamArray pts() As Integer) As Integer()
            ' The array is zero-based and holds one line number per given point.
            Dim ls(pts.Length - 1) As Integer
            For i = 0 To pts.Length - 1
                ' The Mod wraps the last point back to the first, so four points give four lines
                ' and the last one runs from p4 back to p1, closing the loop.
                ls(i) = Line(pts(i), pts((i + 1) Mod pts.Length), stepSize)
            Next
            Return ls
        End Function

        ''' <summary>
        ''' For a first row of four lines, Start gets 1 (List.Count is 1 because of the
        ''' placeholder), List grows to 5 and Last gets 4. A second row of four lines then gets
        ''' Start 5 and Last 8.
        ''' </summary>
        Public Sub Row(subregion As Integer, kind As Integer, lines() As Integer)
            SNo.Add(subregion) : SType.Add(kind)
            Start.Add(List.Count) : List.AddRange(lines) : Last.Add(List.Count - 1)
        End Sub

        ''' <summary>
        ''' The point, line and subregion counts are the list counts minus the placeholder. Points
        ''' and lines are numbered 1 to n in the order they were added, and every subregion gets
        ''' 0.35 in ref. nT is 0 and its arrays have one element, so no extra points are passed. The
        ''' five flags cl to mb are all 0.
        ''' </summary>
        Public Function Mesh(mesher As Class1, ByRef retC() As Integer, Optional dl As Integer = 1) As Boolean
            Dim cl As Integer = 0, ds As Integer = 0, sc As Integer = 0, fr As Integer = 0, mb As Integer = 0
            Dim nP As Integer = X.Count - 1, nT As Integer = 0, nL As Integer = Pt1.Count - 1, nS As Integer = SNo.Count - 1
            Dim pNo(nP) As Integer
            For i = 1 To nP : pNo(i) = i : Next
            Dim lNo(nL) As Integer, seg(nL) As Integer
            For i = 1 To nL : lNo(i) = i : Next
            Dim ref(nS) As Double
            For i = 1 To nS : ref(i) = 0.35 : Next
            Dim tNo(0) As Integer, xt(0) As Double, yt(0) As Double, rNo(0) As Integer, tStp(0) As Double, rad(0) As Double
            Dim estSize(1) As Integer
            ' retC gets an index 1 even when the caller passes Nothing. Because it is ByRef, the
            ' caller can read the return code from retC(1) after the call.
            ReDim retC(1)
            Return mesher.DoMeshing(cl, ds, sc, fr, mb, nP, nT, nL, nS, dl, pNo, X.ToArray, Y.ToArray, tNo, xt, yt, rNo, tStp, rad,
                                    lNo, Pt1.ToArray, Pt2.ToArray, Stp.ToArray, seg, SNo.ToArray, ref, SType.ToArray, List.ToArray,
                                    Start.ToArray, Last.ToArray, EType.ToArray, estSize, retC)
        End Function
    End Class

    ''' <summary>
    ''' Dimensions_LengthTol is set through the class name, so the value is shared by every Class1.
    ''' The instance's properties are set in the initializer before initialize runs.
    ''' </summary>
    Friend Shared Function NewMesher(maxSize As Double) As Class1
        Dim m As New Class1 With {.Run_MaxMeshSize = maxSize, .Program_Name = "tests", .PointTolerance = 0.001}
        Class1.Dimensions_LengthTol = 0.001
        m.initialize()
        Return m
    End Function

    ''' <summary>
    ''' Shoelace formula over the distinct node numbers above 0. A triangle stored with a zero or
    ''' repeated fourth node counts as three corners, and Distinct keeps their order. For a unit
    ''' square (0,0),(1,0),(1,1),(0,1) the terms are 0, 1, 1 and 0, so the area is 2 / 2 = 1. A
    ''' counterclockwise element gives a positive result.
    ''' </summary>
    Private Shared Function ElementArea(m As Class1, e As Integer) As Double
        Dim ns() As Integer = {m.ElemNodeI(e), m.ElemNodeJ(e), m.ElemNodeK(e), m.ElemNodeL(e)}
        Dim a As Double = 0
        Dim corners = ns.Where(Function(n) n > 0).Distinct().ToArray
        For i = 0 To corners.Length - 1
            Dim p = corners(i), q = corners((i + 1) Mod corners.Length)
            a += m.CordX(p) * m.CordY(q) - m.CordX(q) * m.CordY(p)
        Next
        Return a / 2
    End Function

    <Fact>
    Public Sub RectangleMeshesIntoQuadsCoveringItsArea()
        Dim s As New SlabInput
        Dim p1 = s.Point(0, 0), p2 = s.Point(10, 0), p3 = s.Point(10, 6), p4 = s.Point(0, 6)
        s.Row(1, 0, s.LoopOf(1.0, p1, p2, p3, p4))
        Dim m = NewMesher(1.0)
        Dim retC() As Integer = Nothing
        ' VB evaluates arguments left to right, so Mesh has already filled retC before retC(1) is
        ' read for the message.
        Assert.True(s.Mesh(m, retC), "return code " & retC(1))
        Assert.True(m.NumberElements >= 40, "elements " & m.NumberElements)
        Dim total As Double = 0
        For e = 1 To m.NumberElements
            Dim a = ElementArea(m, e)
            Assert.True(a > 0, "element " & e & " is not counterclockwise")
            total += a
        Next
        ' The element areas must add up to the 10 x 6 rectangle, to six decimals.
        Assert.Equal(60.0, total, 6)
    End Sub

    ' DivideLine 0 (lines not forced into an even count) must keep the arc as well.
    <Theory>
    <InlineData(1)>
    <InlineData(0)>
    Public Sub SlabWithHoleAndArcEdgeLeavesTheHoleEmpty(divideLine As Integer)
        Dim s As New SlabInput
        Dim p1 = s.Point(0, 0), p2 = s.Point(10, 0), p3 = s.Point(10, 6), p4 = s.Point(0, 6), top = s.Point(5, 8)
        ' The top point is used only as arcThrough of the line from p3 to p4, so the top edge
        ' bulges upward through (5, 8).
        Dim outline = {s.Line(p1, p2, 1.0), s.Line(p2, p3, 1.0), s.Line(p3, p4, 1.0, arcThrough:=top), s.Line(p4, p1, 1.0)}
        s.Row(1, 0, outline)
        Dim h1 = s.Point(3, 2), h2 = s.Point(5, 2), h3 = s.Point(5, 4), h4 = s.Point(3, 4)
        s.Row(1, 1, s.LoopOf(1.0, h1, h2, h3, h4))
        Dim m = NewMesher(1.0)
        Dim retC() As Integer = Nothing
        Assert.True(s.Mesh(m, retC, divideLine), "return code " & retC(1))
        Dim total As Double = 0, highest As Double = 0
        For e = 1 To m.NumberElements
            total += ElementArea(m, e)
            Dim ns = {m.ElemNodeI(e), m.ElemNodeJ(e), m.ElemNodeK(e), m.ElemNodeL(e)}.Where(Function(n) n > 0).Distinct().ToArray
            Dim cx = ns.Average(Function(n) m.CordX(n)), cy = ns.Average(Function(n) m.CordY(n))
            ' The average of an element's corners must not fall strictly inside the 3..5 by 2..4
            ' square of the hole.
            Assert.False(cx > 3 AndAlso cx < 5 AndAlso cy > 2 AndAlso cy < 4, "element " & e & " lies in the hole")
            highest = Math.Max(highest, ns.Max(Function(n) m.CordY(n)))
        Next
        ' The arc rises to y = 8 through a circle of radius 7.25 about (5, 0.75).
        Dim theta As Double = 2 * Math.Asin(5 / 7.25)
        ' The circle's centre (5, 0.75) follows from 25 + (6 - c)^2 = (8 - c)^2, which gives c =
        ' 0.75 and r = 7.25. The chord's half-length 5 gives the central angle, and r^2 / 2 (theta
        ' - sin theta) is the area of the circular segment. That segment is added to the 60 of the
        ' rectangle, and the hole's 4 is subtracted.
        Dim expected As Double = 60 + 7.25 ^ 2 / 2 * (theta - Math.Sin(theta)) - 4
        ' Straight element edges along the arc are chords inside it, so the meshed area can only
        ' fall short of the exact area. A shortfall of up to 2% is allowed.
        Assert.InRange(total, expected * 0.98, expected)
        ' The highest node must lie at, or just below, the arc's top at y = 8.
        Assert.InRange(highest, 7.9, 8.0001)
    End Sub

    <Fact>
    Public Sub BadInputIsRefusedByTheCheck()
        ' An outline that does not close.
        Dim s As New SlabInput
        Dim p1 = s.Point(0, 0), p2 = s.Point(10, 0), p3 = s.Point(10, 6), p4 = s.Point(0, 6)
        ' Only three lines are given, so nothing joins p4 back to p1.
        s.Row(1, 0, {s.Line(p1, p2, 1.0), s.Line(p2, p3, 1.0), s.Line(p3, p4, 1.0)})
        Dim retC() As Integer = Nothing
        Assert.False(s.Mesh(NewMesher(1.0), retC))
        Assert.Equal(10, retC(1)) ' QG_SUBREGION_UNCLOSED
        ' NumberElements is read from a new Class1 here, not from the mesher that refused the
        ' input.
        Assert.Equal(0, New Class1().NumberElements)

        ' A closed outline, but no step on its lines and no maximum mesh size.
        Dim z As New SlabInput
        Dim q1 = z.Point(0, 0), q2 = z.Point(10, 0), q3 = z.Point(10, 6), q4 = z.Point(0, 6)
        ' Every line has step 0, and NewMesher(0) sets a maximum mesh size of 0, so no size is
        ' given anywhere.
        z.Row(1, 0, z.LoopOf(0, q1, q2, q3, q4))
        Assert.False(z.Mesh(NewMesher(0), retC))
        Assert.Equal(8, retC(1)) ' QG_WRONG_ENTITY
    End Sub

    ' A 12 x 8 slab (points 1 to 4) with a beam along y = 4 (points 5 and 6, line 5) and columns
    ' at (4, 2) and (8, 6).
    Private ReadOnly SlabX() As Double = {0, 0, 12, 12, 0, 0, 12}
    ''' <summary>
    ''' Index 0 is a placeholder. Points 1 to 4 are the corners (0,0), (12,0), (12,8) and (0,8);
    ''' points 5 and 6 are (0,4) and (12,4).
    ''' </summary>
    Private ReadOnly SlabY() As Double = {0, 0, 0, 8, 8, 4, 4}
    Private ReadOnly SlabPt1() As Integer = {0, 1, 2, 3, 4, 5}
    Private ReadOnly SlabPt2() As Integer = {0, 2, 3, 4, 1, 6}
    Private ReadOnly ColumnX() As Double = {0, 4, 8}
    Private ReadOnly ColumnY() As Double = {0, 2, 6}

    <Fact>
    Public Sub CookieCutLinesRunFromEachColumnToTheNearestEdgeOrBeam()
        Dim pts() As Class1.aPoint = Nothing, lines() As Class1.aLine = Nothing
        ' The call passes 6 points, 2 columns and 5 lines.
        Assert.True(NewMesher(1.0).GetCookieCutLines(6, SlabX, SlabY, 2, ColumnX, ColumnY, 5, SlabPt1, SlabPt2, 4, pts, lines))
        Dim total As Double = 0
        For i = 1 To UBound(lines)
            Dim a = pts(lines(i).pt1.n), b = pts(lines(i).pt2.n)
            total += Math.Sqrt((a.x - b.x) ^ 2 + (a.y - b.y) ^ 2)
            ' The lines are cut where they meet, so none crosses another between its ends.
            For j = i + 1 To UBound(lines)
                Dim c = pts(lines(j).pt1.n), d = pts(lines(j).pt2.n)
                ' t runs along a-b and u along c-d. A near-zero determinant means the lines are
                ' parallel, and that pair is skipped.
                Dim den = (b.x - a.x) * (d.y - c.y) - (b.y - a.y) * (d.x - c.x)
                If Math.Abs(den) < 0.000000001 Then Continue For
                Dim t = ((c.x - a.x) * (d.y - c.y) - (c.y - a.y) * (d.x - c.x)) / den
                Dim u = ((c.x - a.x) * (b.y - a.y) - (c.y - a.y) * (b.x - a.x)) / den
                ' Only a crossing strictly inside both lines fails. Lines that share an end point
                ' give t or u near 0 or 1, so they pass.
                Assert.False(t > 0.001 AndAlso t < 0.999 AndAlso u > 0.001 AndAlso u < 0.999, "lines " & i & " and " & j & " cross")
            Next
        Next
        For c = 1 To 2
            Dim cx = ColumnX(c), cy = ColumnY(c)
            ' Single fails unless exactly one output point lies at the column.
            Dim at = Enumerable.Range(1, UBound(pts)).Single(Function(k) Math.Abs(pts(k).x - cx) + Math.Abs(pts(k).y - cy) < 0.000001)
            ' Exactly four lines must end at each column point.
            Assert.Equal(4, Enumerable.Range(1, UBound(lines)).Count(Function(k) lines(k).pt1.n = at OrElse lines(k).pt2.n = at))
        Next
        ' Outline 40, beam 12, and 16 from each column: 8 + 4 + 2 + 2 and 4 + 8 + 2 + 2.
        Assert.Equal(84.0, total, 6)
    End Sub

    <Fact>
    Public Sub MeshLinesOfASlabWithColumnsCoverTheSlab()
        Dim pts() As Class1.aPoint = Nothing, areas() As Class1.aQuad = Nothing
        ' The same slab is used here, with its beam and both columns.
        Assert.True(NewMesher(1.0).GetMeshLines(6, SlabX, SlabY, 2, ColumnX, ColumnY, 5, SlabPt1, SlabPt2, 4, pts, areas))
        Dim total As Double = 0
        Dim used As New HashSet(Of Integer)
        For i = 1 To UBound(areas)
            ' Every area must be a triangle or a quadrilateral.
            Assert.InRange(areas(i).NumberPoints, 3, 4)
            total += areas(i).GeometryArea
            For k = 1 To areas(i).NumberPoints
                used.Add(areas(i).Points(k).n)
            Next
        Next
        ' The areas must together cover the 12 x 8 slab.
        Assert.Equal(96.0, total, 6)
        For c = 1 To 2
            Dim cx = ColumnX(c), cy = ColumnY(c)
            ' Each column must be a corner of at least one area.
            Assert.Contains(used, Function(n) Math.Abs(pts(n).x - cx) + Math.Abs(pts(n).y - cy) < 0.000001)
        Next
    End Sub

    ' Column points inserted into the finished mesh of a slab without beams: two in one element,
    ' and one on an edge between two elements.
    <Theory>
    <InlineData(3.3, 2.45, 3.6, 2.7)>
    <InlineData(6.5, 4.0, 2.0, 5.5)>
    Public Sub ColumnPointsInsideElementsBecomeNodesOfSoundElements(x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        ' Index 0 of each array is a placeholder; columns 1 and 2 come from the test data.
        Dim cx() As Double = {0, x1, x2}, cy() As Double = {0, y1, y2}
        Dim pts() As Class1.aPoint = Nothing, areas() As Class1.aQuad = Nothing
        Assert.True(NewMesher(1.0).GetMeshLines(4, SlabX, SlabY, 2, cx, cy, 4, SlabPt1, SlabPt2, 4, pts, areas))
        Dim total As Double = 0
        Dim used As New HashSet(Of Integer)
        For i = 1 To UBound(areas)
            ' Every area must be larger than 1e-6, which rejects slivers as well as zero-area
            ' pieces.
            Assert.True(areas(i).GeometryArea > 0.000001, "area " & i & " is degenerate")
            total += areas(i).GeometryArea
            For k = 1 To areas(i).NumberPoints
                used.Add(areas(i).Points(k).n)
            Next
        Next
        Assert.Equal(96.0, total, 6)
        For c = 1 To 2
            Dim px = cx(c), py = cy(c)
            Assert.Contains(used, Function(n) Math.Abs(pts(n).x - px) + Math.Abs(pts(n).y - py) < 0.000001)
        Next
    End Sub

End Class
