' Splits mesh lines where they cross or pass through existing points, then traces the closed faces
' bounded by a line set and records them as mesh areas. The divide routines collect the points
' lying on each live line and hand them to FillEdge, which sorts and deduplicates them into the
' shared Edge table. The line is then replaced by one segment per gap, and MLine is compacted.
' MeshPoly and MeshPolyForTwoPolys build the PointC table of lines around each point in pp,
' ordered through RearrangePointC, then for each side of each line in pl call GetPoly to walk a
' face and FillPoly to store it as an MArea. CleanMareas and CleanMAreasDuplicatePoints tidy the
' areas afterwards, renumbering line references to them.
Partial Module modMesh
    ''' <summary>
    ''' Splits each live line that has lobj 0 at every mesh point lying on it; lines with a nonzero
    ''' lobj are left whole. Crossings between lines are not computed here, so only points that
    ''' already exist can cut a line.
    ''' </summary>
    Friend Sub DivideMeshLinesatIntersections2()
        Dim point1 As Integer, point2 As Integer, i As Integer, j As Integer
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double
        Dim xp As Double, yp As Double, zp As Double
        Dim k As Integer, edgenumber As Integer
        Dim r As Double 'ratio of segment cut from points
        Dim tmprd() As Double, tmppoint() As Integer
        ' Work arrays sized to the point count, since at most every point can lie on one line;
        ' they are shrunk back to one entry at the end.
        Memory1Double(tmprd, NumberMPoints)
        Memory1Long(tmppoint, NumberMPoints)
        ' The For bound is fixed when the loop starts, so segments appended by AddLinetoMeshArrays
        ' are not scanned again in this pass.
        For i = 1 To NumberMLines
            If Not MLine(i).alive Then Continue For
            If MLine(i).lobj <> 0 Then Continue For
            point1 = MLine(i).point(1)
            point2 = MLine(i).point(2)
            x1 = MPoint(point1).x
            y1 = MPoint(point1).y
            xp = MPoint(point1).z
            x2 = MPoint(point2).x
            y2 = MPoint(point2).y
            zp = MPoint(point2).z
            edgenumber = 0
            For j = 1 To NumberMPoints
                ' Points are tested in 2D with z passed as 0, and r is the ratio along the line.
                ' Endpoint hits do no harm because FillEdge drops ratios within 1e-6 of 0 or of 1.
                If PointOnLineOld(MPoint(j).x, MPoint(j).y, 0, x1, y1, 0, x2, y2, 0, r) Then
                    edgenumber = edgenumber + 1
                    tmprd(edgenumber) = r
                    tmppoint(edgenumber) = j
                End If
            Next j
            ' FillEdge sorts the hits and writes point1, the kept interior points and point2 into
            ' Edge. It resets edgenumber to the count before point2, so edgenumber segments
            ' follow.
            FillEdge(tmprd, tmppoint, edgenumber, point1, point2)
            ' edgenumber is 1 when no interior point survived, and the line then stays as it is.
            If edgenumber > 1 Then
                For k = 1 To edgenumber
                    ' Segment k joins Edge(k) to Edge(k+1); with edgenumber 3 that gives point1-a,
                    ' a-b and b-point2.
                    AddLinetoMeshArrays(0, 0, 0, 0, 0, 0, Edge(k).jn, Edge(k + 1).jn, False)
                Next k
                ' The original is only marked dead here; the compaction below removes it.
                MLine(i).alive = False
            End If
        Next i
        'clean Lines
        j = 0
        ' Compacts MLine in place, copying each live line down to the next free slot j so live
        ' lines keep their relative order; line indices held elsewhere are not renumbered here.
        For i = 1 To NumberMLines
            If Not MLine(i).alive Then Continue For
            j = j + 1
            If i <> j Then
                MLine(j) = MLine(i).Clone
            End If
        Next i
        NumberMLines = j
        Memory1Double(tmprd, 1)
        Memory1Long(tmppoint, 1)
    End Sub
    ''' <summary>
    ''' Sorts the n hits by ratio, swapping point ids in step, then builds Edge(1..n+1) from point1
    ''' to point2 with near-duplicate ratios merged. n is ByRef and comes back as the index of the
    ''' last entry before point2.
    ''' </summary>
    Friend Sub FillEdge(ByRef tmprd() As Double, ByRef tmppoint() As Integer, ByRef n As Integer, ByRef point1 As Integer, ByRef point2 As Integer)
        Dim l1 As Integer
        Dim a As Double, j As Integer, k As Integer
        ' Exchange sort, ascending by ratio. l1 is reused as the swap temporary for point ids,
        ' which does not disturb the inner loop because a For bound is evaluated once when the
        ' loop starts.
        For k = 1 To n - 1
            l1 = k + 1
            For j = l1 To n
                If tmprd(k) > tmprd(j) Then
                    a = tmprd(k)
                    tmprd(k) = tmprd(j)
                    tmprd(j) = a
                    l1 = tmppoint(k)
                    tmppoint(k) = tmppoint(j)
                    tmppoint(j) = l1
                End If
            Next j
        Next k
        ' Room for point1, up to n interior points and point2.
        Check1Memory("Edge", n + 2)
        Edge(1).jn = point1
        Edge(1).RD = 0
        j = 1
        For k = 1 To n
            ' A hit is kept only if its ratio exceeds the last kept one by more than 1e-6.
            ' Example: sorted ratios 0, 0.25, 0.5, 0.5000001, 1 keep 0.25, 0.5 and 1 as
            ' Edge(2..4), since 0 equals Edge(1).RD and 0.5000001 is within 1e-6 of 0.5.
            If tmprd(k) - Edge(j).RD > 0.000001 Then
                j = j + 1
                Edge(j).jn = tmppoint(k)
                Edge(j).RD = tmprd(k)
            End If
        Next k
        ' A last kept entry at ratio 1 is dropped so point2 is not duplicated; in the example j
        ' falls from 4 to 3, giving n = 3 with point2 in Edge(4).
        If 1 - Edge(j).RD <= 0.000001 Then j = j - 1
        n = j
        Edge(n + 1).jn = point2
        Edge(n + 1).RD = 1
    End Sub
    ''' <summary>
    ''' Returns Atn3 of the direction from point p to the other end of line NL, so every line
    ''' meeting at a point is measured outward from that point. If p is not point(1), it is taken as
    ''' point(2) without checking.
    ''' </summary>
    Private Function LineAngle(ByRef NL As Integer, ByRef p As Integer) As Double 'be sure that p is or first or second point of the line NL
        Dim pa As Integer, pb As Integer
        Dim dy As Double, dx As Double
        pa = MLine(NL).point(1)
        If p = pa Then
            pb = MLine(NL).point(2)
        Else
            pb = pa
            pa = p
        End If
        dy = MPoint(pb).y - MPoint(pa).y
        dx = MPoint(pb).x - MPoint(pa).x
        LineAngle = Atn3(dy, dx)
    End Function
    ''' <summary>
    ''' Finds the faces bounded by the lines in pl that lie inside the outline px/PY, and adds one
    ''' MArea per traced face side. Each side of a line is traced at most once, because FillPoly
    ''' sets LeftDone or RightDone for every line of a traced face.
    ''' </summary>
    Friend Sub MeshPoly(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer)
        Dim i As Integer, j As Integer, k As Integer, p1 As Integer, p2 As Integer
        If NPP = 0 Or npl = 0 Then Exit Sub
        ' PointC is indexed by mesh point id and rebuilt on each call; counts are tallied first to
        ' size the per-point arrays.
        ReDim PointC(NumberMPoints)
        For i = 1 To npl
            p1 = MLine(pl(i)).point(1)
            p2 = MLine(pl(i)).point(2)
            PointC(p1).numlines = PointC(p1).numlines + 1
            PointC(p2).numlines = PointC(p2).numlines + 1
        Next i
        ' Only points listed in pp get lines and angles arrays, so every endpoint of a line in pl
        ' must appear in pp. The count is reset so the next loop can reuse it as a fill cursor.
        For i = 1 To NPP
            p1 = pp(i)
            If PointC(p1).numlines > 0 Then
                ReDim PointC(p1).lines(PointC(p1).numlines)
                ReDim PointC(p1).angles(PointC(p1).numlines)
            End If
            PointC(p1).numlines = 0
        Next i
        ' Second pass: fill each point's line list, with each line appearing at both of its
        ' endpoints.
        For i = 1 To npl
            p1 = MLine(pl(i)).point(1)
            p2 = MLine(pl(i)).point(2)
            PointC(p1).numlines = PointC(p1).numlines + 1
            PointC(p1).lines(PointC(p1).numlines) = pl(i)
            PointC(p2).numlines = PointC(p2).numlines + 1
            PointC(p2).lines(PointC(p2).numlines) = pl(i)
        Next i
        ' Each line's angle is measured outward from the point, and the point's lines are then
        ' reordered by angle. GetPoly relies on this order to pick the neighbouring line when it
        ' turns at a vertex.
        For i = 1 To NPP
            p1 = pp(i)
            For j = 1 To PointC(p1).numlines
                PointC(p1).angles(j) = LineAngle(PointC(p1).lines(j), p1)
            Next j
            RearrangePointC(p1)
        Next i
        ' The flag is cleared both before and after each display call, so it is False whatever the
        ' display routine leaves in it.
        MeshingDisplayFormShowing = False
        ShowCookieCutLines("Cookie cut lines", True)
        MeshingDisplayFormShowing = False
        Dim linelist() As Integer, pointlist() As Integer
        ' Work lists for GetPoly, allocated with the line and point counts that also cap its walk.
        Memory1Long(linelist, npl)
        Memory1Long(pointlist, NPP)
        j = 0
        For i = 1 To npl
            ' Left side: the walk starts along the line from point(1) to point(2), marked by a
            ' positive line id.
            If Not MLine(pl(i)).LeftDone Then
                ' A side is traced only if FindPolyTxy accepts, for the outline, a point just off
                ' that side of the line's midpoint.
                If LineNotEdge(px, PY, np, pl(i), True) Then
                    linelist(1) = pl(i)
                    pointlist(1) = MLine(pl(i)).point(1)
                    pointlist(2) = MLine(pl(i)).point(2)
                    k = 2
                    If GetPoly(pointlist, linelist, k) Then
                        j = j + 1
                        FillPoly(pointlist, linelist, k)
                        ' The new area is MArea(NumberMAreas), just added by FillPoly. It stays
                        ' alive only when PolyIsCounterColckwise returns True, which happens when
                        ' udtSpArea.IsCounterClockwise reports False for its vertex order. The
                        ' lines' done flags are set either way, so that side is not traced again.
                        If Not PolyIsCounterColckwise(pointlist, linelist, k) Then
                            MArea(NumberMAreas).alive = False
                        End If
                        MeshingDisplayFormShowing = False
                        ShowCookieCut("During Cookie cut", True)
                        MeshingDisplayFormShowing = False
                    End If
                End If
            End If
            ' Right side: the same walk with the line reversed and its id negated, so FillPoly and
            ' GetPoly know it runs from point(2) to point(1).
            If Not MLine(pl(i)).RightDone Then
                If LineNotEdge(px, PY, np, pl(i), False) Then
                    linelist(1) = -pl(i)
                    pointlist(1) = MLine(pl(i)).point(2)
                    pointlist(2) = MLine(pl(i)).point(1)
                    k = 2
                    If GetPoly(pointlist, linelist, k) Then
                        j = j + 1
                        FillPoly(pointlist, linelist, k)
                        If Not PolyIsCounterColckwise(pointlist, linelist, k) Then
                            MArea(NumberMAreas).alive = False
                        End If
                        MeshingDisplayFormShowing = False
                        ShowCookieCut("During Cookie cut", True)
                        MeshingDisplayFormShowing = False
                    End If
                End If
            End If
        Next i
        MeshingDisplayFormShowing = False
        ShowCookieCut("After Cookie cut", True)
        MeshingDisplayFormShowing = False
    End Sub
    ''' <summary>
    ''' Returns the index of the point within LengthTol of (X, Y) on both axes, appending it when
    ''' none matches; the search is linear over the first TotalPoints entries. Example: with
    ''' TotalPoints 10 and an upper bound of 10, a new point grows Points to 110 and lands at 11.
    ''' </summary>
    Friend Function AddPointInPointArray(ByVal X As Double, ByVal Y As Double, ByRef TotalPoints As Integer, ByRef Points() As udtSpPoint) As Integer
        Dim i As Integer, maxpoints As Integer
        For i = 1 To TotalPoints
            If Math.Abs(Points(i).X - X) < Dimensions.LengthTol AndAlso Math.Abs(Points(i).Y - Y) < Dimensions.LengthTol Then
                AddPointInPointArray = i
                Exit Function
            End If
        Next i
        maxpoints = UBound(Points)
        TotalPoints = TotalPoints + 1
        If TotalPoints > maxpoints Then
            ReDim Preserve Points(maxpoints + 100)
        End If
        Points(TotalPoints).X = X
        Points(TotalPoints).Y = Y
        AddPointInPointArray = TotalPoints
    End Function
    ''' <summary>
    ''' Same face tracing as MeshPoly, but a side qualifies when its test point is accepted by
    ''' either outline, px/PY or px2/PY2. No final display is shown.
    ''' </summary>
    Friend Sub MeshPolyForTwoPolys(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef px2() As Double, ByRef PY2() As Double, ByVal np2 As Integer)
        Dim i As Integer, j As Integer, k As Integer, p1 As Integer, p2 As Integer
        If NPP = 0 Or npl = 0 Then Exit Sub
        ReDim PointC(NumberMPoints)
        For i = 1 To npl
            p1 = MLine(pl(i)).point(1)
            p2 = MLine(pl(i)).point(2)
            PointC(p1).numlines = PointC(p1).numlines + 1
            PointC(p2).numlines = PointC(p2).numlines + 1
        Next i
        For i = 1 To NPP
            p1 = pp(i)
            If PointC(p1).numlines > 0 Then
                ReDim PointC(p1).lines(PointC(p1).numlines)
                ReDim PointC(p1).angles(PointC(p1).numlines)
            End If
            PointC(p1).numlines = 0
        Next i
        For i = 1 To npl
            p1 = MLine(pl(i)).point(1)
            p2 = MLine(pl(i)).point(2)
            PointC(p1).numlines = PointC(p1).numlines + 1
            PointC(p1).lines(PointC(p1).numlines) = pl(i)
            PointC(p2).numlines = PointC(p2).numlines + 1
            PointC(p2).lines(PointC(p2).numlines) = pl(i)
        Next i
        For i = 1 To NPP
            p1 = pp(i)
            For j = 1 To PointC(p1).numlines
                PointC(p1).angles(j) = LineAngle(PointC(p1).lines(j), p1)
            Next j
            RearrangePointC(p1)
        Next i
        MeshingDisplayFormShowing = False
        ShowCookieCutLines("Cookie cut lines", True)
        MeshingDisplayFormShowing = False
        Dim linelist() As Integer, pointlist() As Integer
        Memory1Long(linelist, npl)
        Memory1Long(pointlist, NPP)
        j = 0
        For i = 1 To npl
            If Not MLine(pl(i)).LeftDone Then
                ' OrElse skips the second outline test when the first already passes.
                If LineNotEdge(px, PY, np, pl(i), True) OrElse LineNotEdge(px2, PY2, np2, pl(i), True) Then
                    linelist(1) = pl(i)
                    pointlist(1) = MLine(pl(i)).point(1)
                    pointlist(2) = MLine(pl(i)).point(2)
                    k = 2
                    If GetPoly(pointlist, linelist, k) Then
                        j = j + 1
                        FillPoly(pointlist, linelist, k)
                        If Not PolyIsCounterColckwise(pointlist, linelist, k) Then
                            MArea(NumberMAreas).alive = False
                        End If
                        MeshingDisplayFormShowing = False
                        ShowCookieCut("During Cookie cut", True)
                        MeshingDisplayFormShowing = False
                    End If
                End If
            End If
            If Not MLine(pl(i)).RightDone Then
                If LineNotEdge(px, PY, np, pl(i), False) OrElse LineNotEdge(px2, PY2, np2, pl(i), False) Then
                    linelist(1) = -pl(i)
                    pointlist(1) = MLine(pl(i)).point(2)
                    pointlist(2) = MLine(pl(i)).point(1)
                    k = 2
                    If GetPoly(pointlist, linelist, k) Then
                        j = j + 1
                        FillPoly(pointlist, linelist, k)
                        If Not PolyIsCounterColckwise(pointlist, linelist, k) Then
                            MArea(NumberMAreas).alive = False
                        End If
                        MeshingDisplayFormShowing = False
                        ShowCookieCut("During Cookie cut", True)
                        MeshingDisplayFormShowing = False
                    End If
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Reorders the lines of point p by angle. Sorter2 runs on the angles together with the index
    ''' array test3a, and the original lines are then read back through the index left in test3a. A
    ''' point with fewer than two lines has nothing to order.
    ''' </summary>
    Private Sub RearrangePointC(ByRef p As Integer)
        Dim i As Integer, j As Integer, test1a() As Integer, test2a() As Double, test3a() As Integer
        If PointC(p).numlines < 2 Then Exit Sub
        j = PointC(p).numlines
        Memory1Long(test1a, j)
        Memory1Double(test2a, j)
        Memory1Long(test3a, j)
        For i = 1 To j
            test1a(i) = PointC(p).lines(i)
            test2a(i) = PointC(p).angles(i)
            test3a(i) = i
        Next i
        Sorter2(test2a, test3a, j)
        For i = 1 To j
            PointC(p).lines(i) = test1a(test3a(i))
            PointC(p).angles(i) = test2a(test3a(i))
        Next i
    End Sub
    ''' <summary>
    ''' Kills areas with fewer than three points, compacts MArea, and rewrites every line's LeftArea
    ''' and RightArea through the old-to-new map MChange.
    ''' </summary>
    Friend Sub CleanMareas()
        Dim i As Integer, j As Integer, MChange() As Integer, MA As Integer
        If NumberMAreas = 0 Then Exit Sub
        Memory1Long(MChange, NumberMAreas)
        For i = 1 To NumberMAreas
            If MArea(i).numpnts < 3 Then
                MArea(i).alive = False
            End If
        Next i
        j = 0
        For i = 1 To NumberMAreas
            ' MChange(i) is the new index of area i, or 0 if it was removed. Example: four areas
            ' with area 2 dead give MChange 1, 0, 2, 3, so a LeftArea of 3 becomes 2 and one of 2
            ' becomes 0.
            MChange(i) = 0
            If MArea(i).alive Then
                j = j + 1
                MChange(i) = j
                If i <> j Then
                    MArea(j) = MArea(i).Clone
                End If
            End If
        Next i
        ' Nothing was removed, so existing line references are still right.
        If j = NumberMAreas Then Exit Sub
        MA = NumberMAreas
        NumberMAreas = j
        For i = 1 To NumberMLines
            ' References above the old count cannot be mapped and are cleared to 0; values of 0
            ' and below are left alone.
            If MLine(i).LeftArea > 0 And MLine(i).LeftArea <= MA Then
                MLine(i).LeftArea = MChange(MLine(i).LeftArea)
            ElseIf MLine(i).LeftArea > MA Then
                MLine(i).LeftArea = 0
            End If
            If MLine(i).RightArea > 0 And MLine(i).RightArea <= MA Then
                MLine(i).RightArea = MChange(MLine(i).RightArea)
            ElseIf MLine(i).RightArea > MA Then
                MLine(i).RightArea = 0
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Removes repeated point ids from each live area's point list, keeping the first occurrence of
    ''' each and their order. Each id is checked against all kept ids, so the cost is quadratic in
    ''' the area's point count.
    ''' </summary>
    Friend Sub CleanMAreasDuplicatePoints()
        Dim i As Integer, j As Integer, k As Integer, numpts As Integer, tmp() As Integer, go1 As Boolean
        For i = 1 To NumberMAreas
            If Not MArea(i).alive Then Continue For
            numpts = MArea(i).numpnts
            ReDim tmp(numpts)
            numpts = 0
            For j = 1 To MArea(i).numpnts
                go1 = True
                For k = 1 To numpts
                    If MArea(i).point(j) = tmp(k) Then
                        go1 = False
                        Exit For
                    End If
                Next k
                If go1 Then
                    numpts = numpts + 1
                    tmp(numpts) = MArea(i).point(j)
                End If
            Next j
            ' numpnts may drop below 3 here; CleanMareas removes areas with fewer than three
            ' points.
            MArea(i).numpnts = numpts
            ReDim MArea(i).point(numpts)
            For j = 1 To numpts
                MArea(i).point(j) = tmp(j)
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Builds a test point 2·LengthTol off the line's midpoint on the chosen side. Returns True
    ''' only when FindPolyTxy accepts that point for the outline; a zero-length line returns False.
    ''' </summary>
    Private Function LineNotEdge(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef Line As Integer, ByRef leftside As Boolean) As Boolean
        Dim hit As Double, x1 As Double, x2 As Double, y1 As Double, y2 As Double, a As Double
        x1 = MPoint(MLine(Line).point(2)).x + MPoint(MLine(Line).point(1)).x
        x2 = MPoint(MLine(Line).point(2)).x - MPoint(MLine(Line).point(1)).x
        y1 = MPoint(MLine(Line).point(2)).y + MPoint(MLine(Line).point(1)).y
        y2 = MPoint(MLine(Line).point(2)).y - MPoint(MLine(Line).point(1)).y
        a = Math.Sqrt(x2 * x2 + y2 * y2)
        If a = 0 Then Exit Function
        If leftside Then
            ' The left offset runs along (-dy, dx)/length. Example: a line from (0,0) to (10,0)
            ' gives x2 = 10, y2 = 0, a = 10, so the left test point is (5, 2·LengthTol) and the
            ' right one is (5, -2·LengthTol).
            x1 = x1 / 2 - 2 * Dimensions.LengthTol * y2 / a
            y1 = y1 / 2 + 2 * Dimensions.LengthTol * x2 / a
        Else
            x1 = x1 / 2 + 2 * Dimensions.LengthTol * y2 / a
            y1 = y1 / 2 - 2 * Dimensions.LengthTol * x2 / a
        End If
        If FindPolyTxy(px, PY, np, x1, y1, Dimensions.LengthTol) Then
            LineNotEdge = True
        End If
    End Function
    ''' <summary>
    ''' Appends a new MArea from n points and n signed lines, storing the line ids unsigned in lelm.
    ''' The sign says which side of the line the area lies on, so that side gets the done flag and
    ''' the area index.
    ''' </summary>
    Private Sub FillPoly(ByRef tmppp() As Integer, ByRef tmppl() As Integer, ByRef n As Integer)
        Dim i As Integer
        ' Makes room for one more area before the count is raised.
        CheckMMemoryPreserve("MArea", 1, NumberMAreas, MaxMAreas)
        NumberMAreas = NumberMAreas + 1
        MArea(NumberMAreas).numpnts = n
        ReDim MArea(NumberMAreas).point(n)
        ReDim MArea(NumberMAreas).lelm(n)
        For i = 1 To n
            MArea(NumberMAreas).point(i) = tmppp(i)
            MArea(NumberMAreas).lelm(i) = Math.Abs(tmppl(i))
            If tmppl(i) < 0 Then
                MLine(Math.Abs(tmppl(i))).RightDone = True
                MLine(Math.Abs(tmppl(i))).RightArea = NumberMAreas
            Else
                MLine(tmppl(i)).LeftDone = True
                MLine(tmppl(i)).LeftArea = NumberMAreas
            End If
        Next i
        MArea(NumberMAreas).meshed = False
        MArea(NumberMAreas).aelm = 0
        MArea(NumberMAreas).aobj = 0
        MArea(NumberMAreas).alive = True
    End Sub
    ''' <summary>
    ''' Walks a closed face starting with the signed line in tmppl(1), always turning onto the line
    ''' just before the incoming one in the endpoint's angle-sorted list, wrapping to the last. On
    ''' return tmppp(1..n) are the vertices and tmppl(i) is the signed line from vertex i to the
    ''' next, with tmppl(n) closing back to vertex 1.
    ''' </summary>
    Private Function GetPoly(ByRef tmppp() As Integer, ByRef tmppl() As Integer, ByRef n As Integer) As Boolean
        Dim i As Integer, j1 As Integer, j2 As Integer, k1 As Integer
        ' Error trapping is on only when xGlobal.ProgramForRelease is set; an error then jumps to
        ' the end and the function returns False.
        If xGlobal.ProgramForRelease Then
            On Error GoTo HaveError
        End If
        n = 2
        k1 = Math.Abs(tmppl(1))
        If tmppl(1) > 0 Then
            tmppp(1) = MLine(k1).point(1)
            tmppp(2) = MLine(k1).point(2)
        Else
            tmppp(1) = MLine(k1).point(2)
            tmppp(2) = MLine(k1).point(1)
        End If
        j2 = tmppp(2)
        ' A vertex with a single line is a dangling end, so no face closes through it.
        If PointC(j2).numlines = 1 Then Exit Function
        Do While True
            j1 = PointC(j2).numlines
            If PointC(j2).numlines = 1 Then
                Exit Function
            Else
                For i = 1 To j1
                    ' k1 is the unsigned id of the incoming line, and the previous entry in the
                    ' sorted list is the next edge of the face.
                    If PointC(j2).lines(i) = k1 Then
                        j1 = i - 1
                        If j1 = 0 Then j1 = PointC(j2).numlines
                        k1 = PointC(j2).lines(j1)
                        If MLine(k1).point(1) = j2 Then
                            j2 = MLine(k1).point(2)
                            tmppl(n) = k1
                            If j2 <> tmppp(1) Then
                                n = n + 1
                                ' Caps the walk at the point and line counts, so a walk that never
                                ' returns to its start stops and returns False instead of looping.
                                If n > NPP Or n > npl Then Exit Do
                                tmppp(n) = j2
                                Continue Do
                            Else
                                GetPoly = True
                                Exit Function
                            End If
                        ElseIf MLine(k1).point(2) = j2 Then
                            j2 = MLine(k1).point(1)
                            tmppl(n) = -k1
                            If j2 <> tmppp(1) Then
                                n = n + 1
                                If n > NPP Or n > npl Then Exit Do
                                tmppp(n) = j2
                                Continue Do
                            Else
                                GetPoly = True
                                Exit Function
                            End If
                        End If
                    End If
                Next i
            End If
            ' Reached when the incoming line is not in j2's list, so the walk fails.
            Exit Do
        Loop
HaveError:
    End Function
    ''' <summary>
    ''' Copies the vertices' x and y into a udtSpArea and returns the negation of its
    ''' IsCounterClockwise result; z is ignored.
    ''' </summary>
    Friend Function PolyIsCounterColckwise(ByVal tmppp() As Integer, ByVal tmppl() As Integer, ByRef n As Integer) As Boolean
        Dim spArea As New udtSpArea
        Dim i As Integer
        With spArea
            .Initialize()
            .TotalPoints = n
            ReDim .Points(n)
            For i = 1 To n
                .Points(i).X = MPoint(tmppp(i)).x
                .Points(i).Y = MPoint(tmppp(i)).y
            Next i
            If .IsCounterClockwise() Then
                PolyIsCounterColckwise = False
            Else
                PolyIsCounterColckwise = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Computes crossings between every pair of live lines that share no endpoint and adds a mesh
    ''' point at each. It then splits every live line at the points on it and at its crossings, as
    ''' DivideMeshLinesatIntersections2 does but without the lobj filter.
    ''' </summary>
    Friend Sub DivideMeshLinesatIntersections()
        Dim p1 As Integer, p2 As Integer, j1 As Integer, j2 As Integer, i As Integer, j As Integer
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double
        Dim xp1 As Double, yp1 As Double, xp2 As Double, yp2 As Double
        Dim xp As Double, yp As Double, zp As Double
        Dim k As Integer, edgenumber As Integer
        Dim r As Double 'ratio of segment cut from points
        Dim maxr As Double, maxrr As Double 'ratios of the intersection along both lines
        Dim zp1 As Double, zp2 As Double
        Dim tmprd() As Double, tmppoint() As Integer
        Dim MIntNumberEdges As Integer, MINTPoints() As Integer, MINTLines() As Integer, MINTLines2() As Integer
        Dim MINTr() As Double, MINTrr() As Double
        Dim MINTnumber As Integer, maxnum As Integer
        MIntNumberEdges = 0
        ' Crossing records hold the new point id, both lines and the ratio along each. They start
        ' at one slot per line and grow by NumberMLines at a time.
        ReDim MINTPoints(NumberMLines), MINTLines(NumberMLines), MINTLines2(NumberMLines)
        ReDim MINTr(NumberMLines), MINTrr(NumberMLines)
        maxnum = NumberMLines
        For j = 1 To NumberMLines
            If Not MLine(j).alive Then Continue For
            p1 = MLine(j).point(1)
            p2 = MLine(j).point(2)
            x1 = MPoint(p1).x
            y1 = MPoint(p1).y
            zp1 = MPoint(p1).z
            x2 = MPoint(p2).x
            y2 = MPoint(p2).y
            zp2 = MPoint(p2).z
            For i = j + 1 To NumberMLines
                If MLine(i).alive Then
                    j1 = MLine(i).point(1)
                    j2 = MLine(i).point(2)
                    If p1 = j1 Or p2 = j2 Or p1 = j2 Or p2 = j1 Then Continue For
                    xp1 = MPoint(j1).x
                    yp1 = MPoint(j1).y
                    xp2 = MPoint(j2).x
                    yp2 = MPoint(j2).y
                    ' maxr is the ratio along line j and maxrr the ratio along line i; the new
                    ' point is interpolated along line j, z included.
                    If FindIntersectionPoint(x1, y1, x2, y2, xp1, yp1, xp2, yp2, maxr, maxrr, False) Then
                        xp = x1 + maxr * (x2 - x1)
                        yp = y1 + maxr * (y2 - y1)
                        zp = zp1 + maxr * (zp2 - zp1)
                        ' The new point's id is read back from MINTnumber.
                        AddPointtoMeshArrays(MINTnumber, xp, yp, zp)
                        MIntNumberEdges = MIntNumberEdges + 1
                        If MIntNumberEdges > maxnum Then
                            maxnum = maxnum + NumberMLines
                            ReDim Preserve MINTPoints(maxnum), MINTLines(maxnum), MINTLines2(maxnum)
                            ReDim Preserve MINTr(maxnum), MINTrr(maxnum)
                        End If
                        MINTPoints(MIntNumberEdges) = MINTnumber
                        MINTLines(MIntNumberEdges) = j
                        MINTLines2(MIntNumberEdges) = i
                        MINTr(MIntNumberEdges) = maxr
                        MINTrr(MIntNumberEdges) = maxrr
                    End If
                End If
            Next i
        Next j
        ' Allocated after the crossings are added, so the sizes include the new points.
        Memory1Double(tmprd, NumberMPoints)
        Memory1Long(tmppoint, NumberMPoints)
        ' The For bound is evaluated once, so lines appended during this pass are not split again.
        For j = 1 To NumberMLines
            If Not MLine(j).alive Then Continue For
            p1 = MLine(j).point(1)
            p2 = MLine(j).point(2)
            x1 = MPoint(p1).x
            y1 = MPoint(p1).y
            zp1 = MPoint(p1).z
            x2 = MPoint(p2).x
            y2 = MPoint(p2).y
            zp2 = MPoint(p2).z
            edgenumber = 0
            For i = 1 To NumberMPoints
                If PointOnLineOld(MPoint(i).x, MPoint(i).y, 0, x1, y1, 0, x2, y2, 0, r) Then
                    edgenumber = edgenumber + 1
                    tmprd(edgenumber) = r
                    tmppoint(edgenumber) = i
                End If
            Next i
            ' Adds each recorded crossing on line j with the ratio for its role in the pair,
            ' unless the point scan already listed that point.
            For i = 1 To MIntNumberEdges
                MINTnumber = 0
                r = 0
                If MINTLines(i) = j Then
                    MINTnumber = MINTPoints(i)
                    r = MINTr(i)
                ElseIf MINTLines2(i) = j Then
                    MINTnumber = MINTPoints(i)
                    r = MINTrr(i)
                End If
                If MINTnumber > 0 Then
                    Dim PAGEALREADYEDGE As Boolean = False
                    For k = 1 To edgenumber
                        If MINTnumber = tmppoint(k) Then
                            PAGEALREADYEDGE = True
                            Exit For
                        End If
                    Next k
                    If Not PAGEALREADYEDGE Then
                        edgenumber = edgenumber + 1
                        tmprd(edgenumber) = r
                        tmppoint(edgenumber) = MINTnumber
                    End If
                End If
            Next i
            FillEdge(tmprd, tmppoint, edgenumber, p1, p2)
            If edgenumber > 1 Then
                For k = 1 To edgenumber
                    AddLinetoMeshArrays(0, 0, 0, 0, 0, 0, Edge(k).jn, Edge(k + 1).jn, False)
                Next k
                MLine(j).alive = False
            End If
        Next j
        'clean Lines
        j = 0
        For i = 1 To NumberMLines
            If Not MLine(i).alive Then Continue For
            j = j + 1
            If i <> j Then
                MLine(j) = MLine(i).Clone
            End If
        Next i
        NumberMLines = j
        Memory1Double(tmprd, 1)
        Memory1Long(tmppoint, 1)
    End Sub
    ''' <summary>
    ''' Splits every live line at the mesh points lying on it, with the same steps as
    ''' DivideMeshLinesatIntersections2 but without skipping lines whose lobj is nonzero.
    ''' </summary>
    Friend Sub DivideMeshLinesatIntersections_Divide()
        Dim point1 As Integer, point2 As Integer, i As Integer, j As Integer
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double
        Dim xp As Double, yp As Double, zp As Double
        Dim k As Integer, edgenumber As Integer
        Dim r As Double 'ratio of segment cut from points
        Dim tmprd() As Double, tmppoint() As Integer
        Memory1Double(tmprd, NumberMPoints)
        Memory1Long(tmppoint, NumberMPoints)
        For i = 1 To NumberMLines
            If Not MLine(i).alive Then Continue For
            point1 = MLine(i).point(1)
            point2 = MLine(i).point(2)
            x1 = MPoint(point1).x
            y1 = MPoint(point1).y
            xp = MPoint(point1).z
            x2 = MPoint(point2).x
            y2 = MPoint(point2).y
            zp = MPoint(point2).z
            edgenumber = 0
            For j = 1 To NumberMPoints
                If PointOnLineOld(MPoint(j).x, MPoint(j).y, 0, x1, y1, 0, x2, y2, 0, r) Then
                    edgenumber = edgenumber + 1
                    tmprd(edgenumber) = r
                    tmppoint(edgenumber) = j
                End If
            Next j
            FillEdge(tmprd, tmppoint, edgenumber, point1, point2)
            If edgenumber > 1 Then
                For k = 1 To edgenumber
                    AddLinetoMeshArrays(0, 0, 0, 0, 0, 0, Edge(k).jn, Edge(k + 1).jn, False)
                Next k
                MLine(i).alive = False
            End If
        Next i
        'clean Lines
        j = 0
        For i = 1 To NumberMLines
            If Not MLine(i).alive Then Continue For
            j = j + 1
            If i <> j Then
                MLine(j) = MLine(i).Clone
            End If
        Next i
        NumberMLines = j
        Memory1Double(tmprd, 1)
        Memory1Long(tmppoint, 1)
    End Sub
End Module
