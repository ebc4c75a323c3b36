''' <summary>
''' Support lines of a slab for the cookie cutter: the slab's outline, its beam and inner lines,
''' and from every column inside the slab the lines that run along the two axes to the nearest
''' outline edge or line.
''' </summary>
Module modMeshLines

    ''' <summary>
    ''' Returns the slab's lines, from index 1. NodesX/NodesY(1..f(1)) are the outline's corners
    ''' in order; LineX1/LineY1 - LineX2/LineY2 (1..TotLines) the given lines (the outline's
    ''' edges may be among them); ColPointX/ColPointY (1..TotColPoints) the columns. Each column
    ''' inside the outline gets up to four lines, one each way along x and y, ending at the first
    ''' outline edge or given line they meet; these lines are also returned through the Poss
    ''' arrays (from index 1) with the column's number in PossLineIndex. Columns outside the
    ''' outline are left out unless KeepOutsideColumns is set. Lines shorter than LengthTol are
    ''' dropped.
    ''' </summary>
    Friend Function GetLinesForSlabForStory(ByVal LengthTol As Double, ByVal NodesX() As Double, ByVal NodesY() As Double, ByVal f() As Integer,
                                            ByVal ColPointX() As Double, ByVal ColPointY() As Double, ByVal ColPointNo() As Integer, ByVal TotColPoints As Integer,
                                            ByVal TotLines As Integer, ByVal LineX1() As Double, ByVal LineX2() As Double, ByVal LineY1() As Double, ByVal LineY2() As Double,
                                            ByVal KeepOutsideColumns As Boolean,
                                            ByRef PossLine1X() As Double, ByRef PossLine2X() As Double, ByRef PossLine1Y() As Double, ByRef PossLine2Y() As Double,
                                            ByRef PossLineIndex() As Integer) As udtSpLine()
        Dim np As Integer = f(1)
        Dim segX1 As New List(Of Double), segY1 As New List(Of Double), segX2 As New List(Of Double), segY2 As New List(Of Double)
        For i = 1 To np
            Dim j As Integer = If(i = np, 1, i + 1)
            segX1.Add(NodesX(i)) : segY1.Add(NodesY(i)) : segX2.Add(NodesX(j)) : segY2.Add(NodesY(j))
        Next
        For i = 1 To TotLines
            segX1.Add(LineX1(i)) : segY1.Add(LineY1(i)) : segX2.Add(LineX2(i)) : segY2.Add(LineY2(i))
        Next
        Dim given As Integer = segX1.Count

        Dim possIndex As New List(Of Integer)
        For c = 1 To TotColPoints
            Dim cx As Double = ColPointX(c), cy As Double = ColPointY(c)
            If Not KeepOutsideColumns AndAlso Not InsideOrOnPolygon(cx, cy, NodesX, NodesY, np, LengthTol) Then Continue For
            For Each d In {New Double() {1, 0}, New Double() {-1, 0}, New Double() {0, 1}, New Double() {0, -1}}
                Dim best As Double = Double.MaxValue
                For k = 0 To given - 1
                    Dim t As Double = RayHit(cx, cy, d(0), d(1), segX1(k), segY1(k), segX2(k), segY2(k), LengthTol)
                    If t < best Then best = t
                Next
                If best = Double.MaxValue OrElse best <= LengthTol Then Continue For
                segX1.Add(cx) : segY1.Add(cy) : segX2.Add(cx + d(0) * best) : segY2.Add(cy + d(1) * best)
                possIndex.Add(ColPointNo(c))
            Next
        Next

        Dim n As Integer = possIndex.Count
        ReDim PossLine1X(n), PossLine2X(n), PossLine1Y(n), PossLine2Y(n), PossLineIndex(n)
        For k = 1 To n
            PossLine1X(k) = segX1(given + k - 1) : PossLine1Y(k) = segY1(given + k - 1)
            PossLine2X(k) = segX2(given + k - 1) : PossLine2Y(k) = segY2(given + k - 1)
            PossLineIndex(k) = possIndex(k - 1)
        Next

        Dim lines(0) As udtSpLine
        Dim total As Integer = 0
        For k = 0 To segX1.Count - 1
            If Math.Sqrt((segX2(k) - segX1(k)) ^ 2 + (segY2(k) - segY1(k)) ^ 2) < LengthTol Then Continue For
            total += 1
            ReDim Preserve lines(total)
            lines(total).pt1 = New udtSpPoint(segX1(k), segY1(k), 0)
            lines(total).Pt2 = New udtSpPoint(segX2(k), segY2(k), 0)
            lines(total).n = total
            lines(total).alive = True
        Next
        Return lines
    End Function

    ''' <summary>
    ''' Distance along the ray from (x, y) in the unit direction (dx, dy) to the segment 1-2, or
    ''' Double.MaxValue when the ray misses it; a segment running along the ray counts at its
    ''' nearer end beyond tol.
    ''' </summary>
    Private Function RayHit(x As Double, y As Double, dx As Double, dy As Double, x1 As Double, y1 As Double, x2 As Double, y2 As Double, tol As Double) As Double
        Dim ex As Double = x2 - x1, ey As Double = y2 - y1
        Dim den As Double = dx * ey - dy * ex
        If Math.Abs(den) < 1.0E-12 * Math.Max(1.0#, Math.Sqrt(ex * ex + ey * ey)) Then
            ' Parallel: only a segment on the ray's own line can be met, at its nearer end.
            If Math.Abs((x1 - x) * dy - (y1 - y) * dx) > tol Then Return Double.MaxValue
            Dim t1 As Double = (x1 - x) * dx + (y1 - y) * dy, t2 As Double = (x2 - x) * dx + (y2 - y) * dy
            Dim best As Double = Double.MaxValue
            If t1 > tol Then best = t1
            If t2 > tol AndAlso t2 < best Then best = t2
            Return best
        End If
        Dim t As Double = ((x1 - x) * ey - (y1 - y) * ex) / den
        Dim s As Double = ((x1 - x) * dy - (y1 - y) * dx) / den
        Dim L As Double = Math.Sqrt(ex * ex + ey * ey)
        If t <= tol OrElse s * L < -tol OrElse (s - 1) * L > tol Then Return Double.MaxValue
        Return t
    End Function

    ''' <summary>Ray-casting test of (x, y) against the polygon px/py(1..n); a point within tol of an edge counts as inside.</summary>
    Private Function InsideOrOnPolygon(x As Double, y As Double, px() As Double, py() As Double, n As Integer, tol As Double) As Boolean
        Dim inside As Boolean = False
        For i = 1 To n
            Dim j As Integer = If(i = n, 1, i + 1)
            Dim ex As Double = px(j) - px(i), ey As Double = py(j) - py(i)
            Dim l2 As Double = ex * ex + ey * ey
            If l2 > 0 Then
                Dim t As Double = Math.Max(0, Math.Min(1, ((x - px(i)) * ex + (y - py(i)) * ey) / l2))
                If (px(i) + t * ex - x) ^ 2 + (py(i) + t * ey - y) ^ 2 <= tol * tol Then Return True
            End If
            If (py(i) > y) <> (py(j) > y) Then
                If x < px(i) + (y - py(i)) * ex / ey Then inside = Not inside
            End If
        Next
        Return inside
    End Function

End Module
