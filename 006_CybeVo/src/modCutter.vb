''' <summary>
''' Cuts the region around given points into polygonal areas. Candidate lines are laid down first:
''' beams, then column-to-column lines, then lines between other non-area points. Closed three-line
''' loops become triangles, and the triangles are merged into quadrilaterals and larger polygons,
''' which are returned as a 1-based udtSpArea array. Lines sit in the parallel ELineI/ELineJ arrays.
''' Triangles sit in a 3-by-n Triangle array with per-vertex angles, an opposite-neighbour table and
''' a TriangleUsed flag that all the merge helpers share. Merging runs in a fixed order, from strict
''' right-angle pairings to looser limits, then area-to-area merges; leftover triangles finally
''' become areas.
''' </summary>
Module modCutter

    ''' <summary>
    ''' Main entry point. It takes 1-based point coordinates PX/PY, the column point numbers, the
    ''' beam lines and the existing areas, and returns the new polygonal areas in Answer(1..totAns).
    ''' Lines that touch an area point but are not shared by two triangles are reported through
    ''' InnerAreaMissedLines. When xGlobal.ProgramForRelease is set, any runtime error jumps to
    ''' ErrorExit, which returns whatever areas were built up to that moment.
    ''' </summary>
    Friend Function FindSupportLinesFromGivenSupportPoints2(NumberColumnPoints As Integer, ColumnPts() As Integer,
                    NumberPoints As Integer, PX() As Double, PY() As Double, IsAreaPoint() As Boolean,
                    PointOnAreaEdge() As Boolean, NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                    LengthTolerance As Double, NumberAreas As Integer, Areas() As udtSpArea,
                    ByRef totInnerAreaMissedLines As Integer, ByRef InnerAreaMissedLines() As udtSpLine) As udtSpArea()
        Dim ELineI(), ELineJ() As Integer
        Dim RatioM, RatioN As Double
        Dim NumberMidPoints, NumberTriangles, NodeK, NodeL, NumberCommonEdges, TotIndex As Integer
        Dim IndexList() As Integer
        Dim MaxELines, NumberELines, I, J, K, L As Integer
        Dim xi, yi, xj, yj, xk, yk, xl, yl, xm, ym, DistIJ, DistIK, DistJK, DistKL As Double
        Dim check As Boolean
        Dim Answer(0) As udtSpArea
        Dim totAns As Integer = 0
        Dim ShowDisplay As Boolean = False
        If xGlobal.ProgramForRelease = True Then
            On Error GoTo ErrorExit
        End If
        ' Starting capacity for the line arrays. AddOneELine and the direct appends further down
        ' grow them by NumberPoints whenever they are full. Index 0 is never used: line K is the
        ' pair ELineI(K), ELineJ(K).
        MaxELines = NumberPoints * 3 + NumberBeams
        ReDim Preserve ELineI(MaxELines), ELineJ(MaxELines)

        Dim NumberSmallTriangleExtraLines As Integer
        Dim SmallTriangleExtraLineI(), SmallTriangleExtraLineJ(), MidPoints() As Integer
        Dim MaxTriangles, EI, EJ, OpIndex1, OpIndex2, NumberConnectI, NumberConnectJ As Integer
        Dim Triangle(,) As Integer
        Dim ConnectLineI(), ConnectLineJ(), ConnectTypeI(), ConnectTypeJ() As Integer
        Dim TriangleAreas(), EmptyAreas() As udtSpArea
        Dim LineShared() As Boolean
        Dim LineIndex As Integer
        Dim LineTriangles(,) As Integer
        Dim TriangleAngle(,) As Double
        Dim TriangleCenter() As udtSpPoint
        Dim TriangleUsed() As Boolean
        Dim AngTol As Integer
        Dim OpTriangle(,) As Integer
        Dim NodeTriangle() As UdtIntegerIndex
        Dim NodeAngle() As UdtDoubleIndex
        Dim Node90Triangle(), Node90Triangle2(), Node90Triangle3(), Node90Triangle4() As UdtIntegerIndex
        Dim TotalAlive As Integer
        Dim Connected() As Boolean
        Dim change As Boolean
        Dim LineXMin, LineXMax, LineYMin, LineYMax, TolSquare As Double
        Dim x1, y1, x2, y2, x3, y3 As Double

        ' The beams are the first lines
        For I = 1 To NumberBeams
            ELineI(I) = BeamI(I)
            ELineJ(I) = BeamJ(I)
        Next
        NumberELines = NumberBeams
        ' The display flag is set to False around this display call and back to True after it.
        ' Every later display call is wrapped the same way, using ShowDisplay (which is False) or
        ' a literal False.
        MeshingDisplayFormShowing = False
        DisplayLinesCutterLines(NumberPoints, PX, PY, NumberELines, ELineI, ELineJ, "cccc", False)
        MeshingDisplayFormShowing = True

        NumberSmallTriangleExtraLines = 0
        ReDim SmallTriangleExtraLineI(0)
        ReDim SmallTriangleExtraLineJ(0)
        ' MidPoints collects the intermediate points that split column-to-column lines. It starts
        ' sized to the column count and grows by 100 when it runs out.
        ReDim MidPoints(NumberColumnPoints)

        ' Column to column lines
        For C1 As Integer = 1 To NumberColumnPoints
            ' Each unordered pair of column points (C1 < C2) is tested as a candidate line I-J.
            ' check turns True as soon as any rule rejects the pair, and each later test runs only
            ' while it is still False.
            I = ColumnPts(C1)
            xi = PX(I)
            yi = PY(I)
            For C2 As Integer = C1 + 1 To NumberColumnPoints
                J = ColumnPts(C2)
                xj = PX(J)
                yj = PY(J)
                check = False
                ' Rejects I-J if it already exists in either orientation. It also rejects I-J if
                ' it crosses an existing line at a point more than LengthTolerance from all four
                ' endpoints, with RatioM or RatioN strictly inside 0..1. Example: I=(0,0), J=(4,0)
                ' against K=(2,-1), L=(2,1) gives RatioM 0.5 and crossing point (2,0), at
                ' distances 2, 2, 1 and 1, so with a tolerance of 0.1 the pair is rejected.
                For K = 1 To NumberELines
                    If (I = ELineI(K) And J = ELineJ(K)) Or (I = ELineJ(K) And J = ELineI(K)) Then
                        check = True
                        Exit For
                    End If
                    xk = PX(ELineI(K))
                    yk = PY(ELineI(K))
                    xl = PX(ELineJ(K))
                    yl = PY(ELineJ(K))
                    If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xl, yl, RatioM, RatioN, True) Then
                        xm = xi + (xj - xi) * RatioM
                        ym = yi + (yj - yi) * RatioM
                        If Math.Sqrt(Math.Pow(xi - xm, 2) + Math.Pow(yi - ym, 2)) > LengthTolerance AndAlso
                           Math.Sqrt(Math.Pow(xj - xm, 2) + Math.Pow(yj - ym, 2)) > LengthTolerance AndAlso
                           Math.Sqrt(Math.Pow(xk - xm, 2) + Math.Pow(yk - ym, 2)) > LengthTolerance AndAlso
                           Math.Sqrt(Math.Pow(xl - xm, 2) + Math.Pow(yl - ym, 2)) > LengthTolerance AndAlso
                           ((RatioM > 0 And RatioM < 1) Or (RatioN > 0 And RatioN < 1)) Then
                            check = True
                            Exit For
                        End If
                    End If
                Next
                If check = False Then
                    ' Collinearity test: if another column point K gives DistIK + DistJK equal to
                    ' DistIJ within LengthTolerance/10000, then K lies on segment I-J and the
                    ' direct line is dropped. Example: I=(0,0), J=(4,0), K=(1,0) gives 4 - 1 - 3 =
                    ' 0.
                    DistIJ = Math.Sqrt(Math.Pow(PX(I) - PX(J), 2) + Math.Pow(PY(I) - PY(J), 2))
                    For P As Integer = 1 To NumberColumnPoints
                        K = ColumnPts(P)
                        If K <> I And K <> J Then
                            DistIK = Math.Sqrt(Math.Pow(PX(I) - PX(K), 2) + Math.Pow(PY(I) - PY(K), 2))
                            DistJK = Math.Sqrt(Math.Pow(PX(J) - PX(K), 2) + Math.Pow(PY(J) - PY(K), 2))
                            If Math.Abs(DistIJ - DistIK - DistJK) < LengthTolerance / 10000 Then
                                check = True
                                Exit For
                            End If
                            ' A column point within half of RunMaxMeshSize of the line also
                            ' rejects it when I-J is the longest side of the triangle I-J-K.
                            ' Example: K=(2,1) with I=(0,0), J=(4,0) is 1 unit from the line, and
                            ' 4 exceeds both other sides (about 2.24), so the pair is rejected
                            ' whenever RunMaxMeshSize exceeds 2.
                            If DistanceBetweenLineAndPoint(PX(I), PY(I), PX(J), PY(J), PX(K), PY(K)) < RunMaxMeshSize / 2 AndAlso
                               DistIJ > DistIK AndAlso DistIJ > DistJK Then
                                check = True
                                Exit For
                            End If
                        End If
                    Next
                    ' Crossing test against lines between other column pairs K-L, where both
                    ' positions come after C1. I-J is dropped only when it crosses K-L at an
                    ' interior point and K-L is shorter, so the longer of two crossing column
                    ' pairs is the one rejected here.
                    For K1 As Integer = C1 + 1 To NumberColumnPoints
                        K = ColumnPts(K1)
                        For L1 As Integer = K1 + 1 To NumberColumnPoints
                            L = ColumnPts(L1)
                            ' K-L is skipped when it is the same pair as I-J in either order.
                            If K <> I OrElse L <> J Then
                                If K <> J OrElse L <> I Then
                                    xk = PX(K)
                                    yk = PY(K)
                                    xl = PX(L)
                                    yl = PY(L)
                                    If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xl, yl, RatioM, RatioN, True) Then
                                        xm = xi + (xj - xi) * RatioM
                                        ym = yi + (yj - yi) * RatioM
                                        If Math.Sqrt(Math.Pow(xi - xm, 2) + Math.Pow(yi - ym, 2)) > LengthTolerance AndAlso
                                           Math.Sqrt(Math.Pow(xj - xm, 2) + Math.Pow(yj - ym, 2)) > LengthTolerance AndAlso
                                           Math.Sqrt(Math.Pow(xk - xm, 2) + Math.Pow(yk - ym, 2)) > LengthTolerance AndAlso
                                           Math.Sqrt(Math.Pow(xl - xm, 2) + Math.Pow(yl - ym, 2)) > LengthTolerance AndAlso
                                           ((RatioM > 0 And RatioM < 1) Or (RatioN > 0 And RatioN < 1)) Then
                                            DistKL = Math.Sqrt(Math.Pow(PX(K) - PX(L), 2) + Math.Pow(PY(K) - PY(L), 2))
                                            If DistKL < DistIJ Then
                                                check = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' The Exit For above leaves only the inner L1 loop, so the K1 loop is
                        ' stopped here once a shorter crossing pair is found.
                        If check = True Then Exit For
                    Next
                End If
                If check = False Then
                    ' Checks for a non-area point on or very near I-J. If the helper finds one, it
                    ' queues lines I-K and J-K in the SmallTriangleExtraLine lists and returns
                    ' True, so the direct line is not added. The queued lines are processed after
                    ' all column pairs are done.
                    check = CanConnectTwoPointsByCheckingCloseByPoints(I, J, NumberPoints, PX, PY, IsAreaPoint, LengthTolerance,
                                        NumberSmallTriangleExtraLines, SmallTriangleExtraLineI, SmallTriangleExtraLineJ)
                End If
                ' A surviving pair is added only when its two ends differ and it does not cut an
                ' edge of an existing area that contains both of its ends.
                If LineIntersectingAreas(xi, yi, xj, yj, NumberAreas, Areas) = False AndAlso check = False AndAlso I <> J Then
                    Dim ExtraNodes() As Integer = BreakColumnLineDueToIntermediatePoints(I, J, NumberPoints, PX, PY, RunMaxMeshSize / 10)
                    Dim NumberExtraNodes As Integer = UBound(ExtraNodes)
                    If NumberExtraNodes > 0 Then
                        ' The line is laid as a chain I, node 1, ..., node n, J. Example: nodes 5
                        ' and 9 give lines I-5, 5-9 and 9-J. With a single node, both the first
                        ' and the last branch run, giving I-node and node-J. Every intermediate
                        ' node is also recorded in MidPoints.
                        For N As Integer = 1 To NumberExtraNodes
                            If N = 1 Then
                                AddOneELine(I, ExtraNodes(N), NumberPoints, NumberELines, MaxELines, ELineI, ELineJ)
                            End If
                            If N > 1 Then
                                AddOneELine(ExtraNodes(N - 1), ExtraNodes(N), NumberPoints, NumberELines, MaxELines, ELineI, ELineJ)
                            End If
                            If N = NumberExtraNodes Then
                                AddOneELine(ExtraNodes(N), J, NumberPoints, NumberELines, MaxELines, ELineI, ELineJ)
                            End If
                            NumberMidPoints += 1
                            If NumberMidPoints > UBound(MidPoints) Then
                                ReDim Preserve MidPoints(NumberMidPoints + 100)
                            End If
                            MidPoints(NumberMidPoints) = ExtraNodes(N)
                        Next
                    Else
                        ' With no intermediate points, I-J is added directly. AddOneELine returns
                        ' the existing index instead of duplicating a line that is already
                        ' present.
                        AddOneELine(I, J, NumberPoints, NumberELines, MaxELines, ELineI, ELineJ)
                    End If
                End If
            Next
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayLinesCutterLines(NumberPoints, PX, PY, NumberELines, ELineI, ELineJ, "Column 2 Column - Initial Lines", True)
        MeshingDisplayFormShowing = True
        ' Every recorded mid point is then tried against every column point, so the nodes that
        ' split column lines get connections of their own.
        AddELinesForIntermediateMidPoints(NumberColumnPoints, ColumnPts, NumberPoints, PX, PY, NumberMidPoints, MidPoints,
                                          NumberELines, MaxELines, ELineI, ELineJ, LengthTolerance, NumberAreas, Areas)
        MeshingDisplayFormShowing = ShowDisplay
        DisplayLinesCutterLines(NumberPoints, PX, PY, NumberELines, ELineI, ELineJ, "Column 2 Column - Initial Lines", True)
        MeshingDisplayFormShowing = True

        ' Lines to avoid small triangles
        For M As Integer = 1 To NumberSmallTriangleExtraLines
            ' Lines queued by the close-point test go through the existence, crossing and
            ' collinearity checks, but not the near-line or crossing-column-pair checks. A queued
            ' line that passes is appended.
            I = SmallTriangleExtraLineI(M)
            J = SmallTriangleExtraLineJ(M)
            xi = PX(I)
            yi = PY(I)
            xj = PX(J)
            yj = PY(J)
            check = False
            For K = 1 To NumberELines
                If (I = ELineI(K) And J = ELineJ(K)) Or (I = ELineJ(K) And J = ELineI(K)) Then
                    check = True
                    Exit For
                End If
                xk = PX(ELineI(K))
                yk = PY(ELineI(K))
                xl = PX(ELineJ(K))
                yl = PY(ELineJ(K))
                If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xl, yl, RatioM, RatioN, True) Then
                    xm = xi + (xj - xi) * RatioM
                    ym = yi + (yj - yi) * RatioM
                    If Math.Sqrt(Math.Pow(xi - xm, 2) + Math.Pow(yi - ym, 2)) > LengthTolerance AndAlso
                       Math.Sqrt(Math.Pow(xj - xm, 2) + Math.Pow(yj - ym, 2)) > LengthTolerance AndAlso
                       Math.Sqrt(Math.Pow(xk - xm, 2) + Math.Pow(yk - ym, 2)) > LengthTolerance AndAlso
                       Math.Sqrt(Math.Pow(xl - xm, 2) + Math.Pow(yl - ym, 2)) > LengthTolerance AndAlso
                       ((RatioM > 0 And RatioM < 1) Or (RatioN > 0 And RatioN < 1)) Then
                        check = True
                        Exit For
                    End If
                End If
            Next
            If check = False Then
                DistIJ = Math.Sqrt(Math.Pow(PX(I) - PX(J), 2) + Math.Pow(PY(I) - PY(J), 2))
                For P As Integer = 1 To NumberColumnPoints
                    K = ColumnPts(P)
                    If K <> I And K <> J Then
                        DistIK = Math.Sqrt(Math.Pow(PX(I) - PX(K), 2) + Math.Pow(PY(I) - PY(K), 2))
                        DistJK = Math.Sqrt(Math.Pow(PX(J) - PX(K), 2) + Math.Pow(PY(J) - PY(K), 2))
                        If Math.Abs(DistIJ - DistIK - DistJK) < LengthTolerance / 10000 Then
                            check = True
                            Exit For
                        End If
                    End If
                Next
            End If
            If check = False AndAlso I <> J AndAlso LineIntersectingAreas(xi, yi, xj, yj, NumberAreas, Areas) = False Then
                ' Appended directly rather than through AddOneELine; the existence test above has
                ' already rejected a duplicate.
                NumberELines += 1
                If NumberELines > MaxELines Then
                    MaxELines += NumberPoints
                    ReDim Preserve ELineI(MaxELines), ELineJ(MaxELines)
                End If
                ELineI(NumberELines) = I
                ELineJ(NumberELines) = J
            End If
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayLinesCutterLines(NumberPoints, PX, PY, NumberELines, ELineI, ELineJ,
                                "Column 2 Column --- After adding small triangles --- Initial Lines", False)
        MeshingDisplayFormShowing = True

        ' Area limits are refreshed before CreateLinesForPoints runs its area-crossing tests.
        For M As Integer = 1 To NumberAreas
            Areas(M).Updatelimits()
        Next
        ' Two passes over all pairs of non-area points. The first runs with DoExtraCheck True,
        ' which adds the column-proximity tests and the crossing search against lines between
        ' nearby points. The second pass runs without them, so a pair rejected only by those extra
        ' tests may still be added, provided it does not cross a line from the first pass.
        CreateLinesForPoints(NumberPoints, PX, PY, NumberELines, MaxELines, ELineI, ELineJ, NumberColumnPoints, ColumnPts,
                             IsAreaPoint, LengthTolerance, NumberAreas, Areas, True)
        MeshingDisplayFormShowing = ShowDisplay
        DisplayLinesCutterLines(NumberPoints, PX, PY, NumberELines, ELineI, ELineJ, "Initial Lines", False)
        MeshingDisplayFormShowing = True
        CreateLinesForPoints(NumberPoints, PX, PY, NumberELines, MaxELines, ELineI, ELineJ, NumberColumnPoints, ColumnPts,
                             IsAreaPoint, LengthTolerance, NumberAreas, Areas, False)
        MeshingDisplayFormShowing = ShowDisplay
        DisplayLinesCutterLines(NumberPoints, PX, PY, NumberELines, ELineI, ELineJ, "Initial Lines", False)
        MeshingDisplayFormShowing = True

        ' Triangle formation
        ReDim EmptyAreas(0)
        ReDim TriangleAreas(0)
        ' Triangle(v, t) holds the three point numbers of triangle t, for v = 1..3. Capacity
        ' starts at the line count and grows by the line count when full.
        MaxTriangles = NumberELines
        ReDim Triangle(3, MaxTriangles)
        ' For each line EI-EJ, every line touching EI and every line touching EJ is gathered. A
        ' point NodeK that is reached both from EI and from EJ closes a triangle with the line.
        For I = 1 To NumberELines
            EI = ELineI(I)
            EJ = ELineJ(I)
            NumberConnectI = 0
            NumberConnectJ = 0
            ReDim ConnectLineI(0), ConnectLineJ(0), ConnectTypeI(0), ConnectTypeJ(0)
            ' Bounding box of the line EI-EJ. It is passed to CheckIfTriangleIsAdequate to limit
            ' which points that routine considers.
            LineXMin = PX(EI)
            LineXMax = PX(EI)
            LineYMin = PY(EI)
            LineYMax = PY(EI)
            If PX(EJ) < LineXMin Then
                LineXMin = PX(EJ)
            ElseIf PX(EJ) > LineXMax Then
                LineXMax = PX(EJ)
            End If
            If PY(EJ) < LineYMin Then
                LineYMin = PY(EJ)
            ElseIf PY(EJ) > LineYMax Then
                LineYMax = PY(EJ)
            End If
            For J = 1 To NumberELines
                ' The line itself is collected in both lists. Its far end is EJ (or EI), which the
                ' NodeK and NodeL tests below exclude. ConnectType is always set to 2, so every
                ' "<> 1" test below takes its branch.
                If EI = ELineI(J) Then
                    NumberConnectI += 1
                    ReDim Preserve ConnectLineI(NumberConnectI), ConnectTypeI(NumberConnectI)
                    ConnectLineI(NumberConnectI) = J
                    ConnectTypeI(NumberConnectI) = 2
                End If
                If EI = ELineJ(J) Then
                    NumberConnectI += 1
                    ReDim Preserve ConnectLineI(NumberConnectI), ConnectTypeI(NumberConnectI)
                    ConnectLineI(NumberConnectI) = J
                    ConnectTypeI(NumberConnectI) = 2
                End If
                If EJ = ELineI(J) Then
                    NumberConnectJ += 1
                    ReDim Preserve ConnectLineJ(NumberConnectJ), ConnectTypeJ(NumberConnectJ)
                    ConnectLineJ(NumberConnectJ) = J
                    ConnectTypeJ(NumberConnectJ) = 2
                End If
                If EJ = ELineJ(J) Then
                    NumberConnectJ += 1
                    ReDim Preserve ConnectLineJ(NumberConnectJ), ConnectTypeJ(NumberConnectJ)
                    ConnectLineJ(NumberConnectJ) = J
                    ConnectTypeJ(NumberConnectJ) = 2
                End If
            Next
            For J = 1 To NumberConnectI
                check = False
                If ConnectTypeI(J) <> 1 Then
                    ' The far end of a line, seen from a known end, is the sum of its endpoints
                    ' minus that end. Example: line (7, 12) seen from 7 gives 19 - 7 = 12.
                    NodeK = ELineI(ConnectLineI(J)) + ELineJ(ConnectLineI(J)) - EI
                End If
                If NodeK <> EI And NodeK <> EJ Then
                    For K = 1 To NumberConnectJ
                        If ConnectTypeJ(K) <> 1 Then
                            NodeL = ELineI(ConnectLineJ(K)) + ELineJ(ConnectLineJ(K)) - EJ
                        End If
                        ' NodeK = NodeL means lines EI-NodeK and EJ-NodeK both exist, so EI, EJ
                        ' and NodeK form a closed loop of three lines.
                        If NodeL <> EI And NodeL <> EJ AndAlso NodeK = NodeL Then
                            ' A candidate is found. It is cleared again if any other neighbour of
                            ' EI or EJ lies inside the triangle according to PointInTriangle,
                            ' which is called with tolerance LengthTolerance squared.
                            check = True
                            ' no other point may lie inside the triangle
                            For L = 1 To NumberConnectI
                                If ConnectTypeI(L) <> 1 Then
                                    NodeL = ELineI(ConnectLineI(L)) + ELineJ(ConnectLineI(L)) - EI
                                End If
                                If NodeL <> NodeK And NodeL <> EJ Then
                                    TolSquare = Math.Pow(LengthTolerance, 2)
                                    If PointInTriangle(PX(NodeL), PY(NodeL), PX(EI), PY(EI), PX(EJ), PY(EJ),
                                                       PX(NodeK), PY(NodeK), TolSquare) Then
                                        check = False
                                        Exit For
                                    End If
                                End If
                            Next
                            If check = True Then
                                For L = 1 To NumberConnectJ
                                    If ConnectTypeJ(L) <> 1 Then
                                        NodeL = ELineI(ConnectLineJ(L)) + ELineJ(ConnectLineJ(L)) - EJ
                                    End If
                                    If NodeL <> NodeK And NodeL <> EI Then
                                        TolSquare = Math.Pow(LengthTolerance, 2)
                                        If PointInTriangle(PX(NodeL), PY(NodeL), PX(EI), PY(EI), PX(EJ), PY(EJ),
                                                           PX(NodeK), PY(NodeK), TolSquare) Then
                                            check = False
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                            If check = True Then
                                ' Final line-based test. It rejects the triangle when another
                                ' connected point lies close to one of its sides inside the line's
                                ' bounding box.
                                check = CheckIfTriangleIsAdequate(EI, EJ, NodeK, NumberELines, ELineI, ELineJ, PX, PY,
                                                                  LineXMin, LineXMax, LineYMin, LineYMax)
                            End If
                            ' The first NodeL that passes every test ends the search for this
                            ' NodeK, and check carries forward into the quality test.
                            If check = True Then Exit For
                        End If
                    Next
                End If
                If check = True Then
                    ' TriangleQualityGood rejects triangles that have two angles under 8 degrees.
                    check = TriangleQualityGood(PX(EI), PY(EI), PX(EJ), PY(EJ), PX(NodeK), PY(NodeK))
                End If
                If check = True Then
                    ' Each triangle is found once from each of its three lines, so SameTriangle
                    ' filters out the repeats.
                    For K = 1 To NumberTriangles
                        If SameTriangle(Triangle(1, K), Triangle(2, K), Triangle(3, K), EI, EJ, NodeK) Then
                            check = False
                            Exit For
                        End If
                    Next
                    If check = True Then
                        NumberTriangles += 1
                        If NumberTriangles > MaxTriangles Then
                            MaxTriangles += NumberELines
                            ReDim Preserve Triangle(3, MaxTriangles)
                        End If
                        Triangle(1, NumberTriangles) = EI
                        Triangle(2, NumberTriangles) = EJ
                        Triangle(3, NumberTriangles) = NodeK
                        ' TriangleAreas is rebuilt from all triangles found so far, only to feed
                        ' the display call that follows.
                        ReDim TriangleAreas(NumberTriangles)
                        For M As Integer = 1 To NumberTriangles
                            With TriangleAreas(M)
                                .TotalPoints = 3
                                ReDim .Points(3)
                                For N As Integer = 1 To 3
                                    With .Points(N)
                                        .X = PX(Triangle(N, M))
                                        .Y = PY(Triangle(N, M))
                                        .n = Triangle(N, M)
                                    End With
                                Next
                            End With
                        Next
                        MeshingDisplayFormShowing = False
                        DisplayAreasForTestingForQuadAndTriangles("Triangle Formation -" & NumberTriangles, Answer, TriangleAreas,
                                                                  NumberPoints, PX, PY, False, True, False)
                        MeshingDisplayFormShowing = True
                    End If
                End If
            Next
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("All triangles", Answer, TriangleAreas, NumberPoints, PX, PY, False, True, True)
        MeshingDisplayFormShowing = True

        ' Find the triangles on each side of the lines
        ReDim LineTriangles(2, NumberELines)
        ReDim LineShared(NumberELines)
        For I = 1 To NumberTriangles
            For J = 1 To 3
                If J = 1 Then
                    EI = Triangle(1, I)
                    EJ = Triangle(2, I)
                ElseIf J = 2 Then
                    EI = Triangle(2, I)
                    EJ = Triangle(3, I)
                Else
                    EI = Triangle(3, I)
                    EJ = Triangle(1, I)
                End If
                LineIndex = 0
                For K = 1 To NumberELines
                    ' Maps the triangle side to its line index by searching the line list in
                    ' either orientation. A side with no matching line leaves LineIndex at 0 and
                    ' is skipped.
                    If (EI = ELineI(K) And EJ = ELineJ(K)) Or (EJ = ELineI(K) And EI = ELineJ(K)) Then
                        LineIndex = K
                        Exit For
                    End If
                Next
                If LineIndex > 0 And LineShared(LineIndex) = False Then
                    For K = I + 1 To NumberTriangles
                        For L = 1 To 3
                            If L = 1 Then
                                NodeK = Triangle(1, K)
                                NodeL = Triangle(2, K)
                            ElseIf L = 2 Then
                                NodeK = Triangle(2, K)
                                NodeL = Triangle(3, K)
                            Else
                                NodeK = Triangle(3, K)
                                NodeL = Triangle(1, K)
                            End If
                            If (EI = NodeK And EJ = NodeL) Or (EI = NodeL And EJ = NodeK) Then
                                LineShared(LineIndex) = True
                                NumberCommonEdges += 1
                                LineTriangles(1, LineIndex) = I
                                LineTriangles(2, LineIndex) = K
                                Exit For
                            End If
                        Next
                        If LineShared(LineIndex) = True Then Exit For
                    Next
                End If
            Next
        Next
        For I = 1 To NumberBeams
            LineShared(I) = False
        Next

        ' LineTriangles is set only for lines shared by two triangles. This loop therefore picks
        ' every line not shared by two triangles that touches an area point, and reports its end
        ' coordinates. The list is trimmed to its count afterwards, leaving index 0 unused.
        totInnerAreaMissedLines = 0
        ReDim Preserve InnerAreaMissedLines(NumberELines)
        For M As Integer = 1 To NumberELines
            If LineTriangles(1, M) = 0 AndAlso LineTriangles(2, M) = 0 Then
                If IsAreaPoint(ELineI(M)) OrElse IsAreaPoint(ELineJ(M)) Then
                    totInnerAreaMissedLines += 1
                    InnerAreaMissedLines(totInnerAreaMissedLines).pt1.X = PX(ELineI(M))
                    InnerAreaMissedLines(totInnerAreaMissedLines).pt1.Y = PY(ELineI(M))
                    InnerAreaMissedLines(totInnerAreaMissedLines).Pt2.X = PX(ELineJ(M))
                    InnerAreaMissedLines(totInnerAreaMissedLines).Pt2.Y = PY(ELineJ(M))
                End If
            End If
        Next
        ReDim Preserve InnerAreaMissedLines(totInnerAreaMissedLines)

        ' Angles and centres of the triangles
        ReDim TriangleAngle(3, NumberTriangles)
        ReDim TriangleCenter(NumberTriangles)
        For I = 1 To NumberTriangles
            x1 = PX(Triangle(1, I))
            y1 = PY(Triangle(1, I))
            x2 = PX(Triangle(2, I))
            y2 = PY(Triangle(2, I))
            x3 = PX(Triangle(3, I))
            y3 = PY(Triangle(3, I))
            TriangleCenter(I).X = (x1 + x2 + x3) / 3
            TriangleCenter(I).Y = (y1 + y2 + y3) / 3
            ' d_angle measures the angle at its first point, so these three calls give the angles
            ' at vertices 1, 2 and 3.
            TriangleAngle(1, I) = d_angle(x1, y1, x2, y2, x3, y3)
            TriangleAngle(2, I) = d_angle(x2, y2, x3, y3, x1, y1)
            TriangleAngle(3, I) = d_angle(x3, y3, x1, y1, x2, y2)
        Next

        ' Triangles inside existing areas are not used
        ReDim TriangleUsed(NumberTriangles)
        ' Only triangles whose centroid lies inside one of the given areas stay available
        ' (TriangleUsed False). Every other triangle is marked used, so all the merging below
        ' skips it, and so does the final step that turns leftover triangles into areas.
        For I = 1 To NumberTriangles
            Dim InsideArea As Boolean = False
            For M As Integer = 1 To NumberAreas
                If Areas(M).PointInSide(TriangleCenter(I)) Then
                    InsideArea = True
                    Exit For
                End If
            Next
            If InsideArea = False Then TriangleUsed(I) = True
        Next
        ' Corner tolerance in degrees, passed to
        ' MergeRightAngleTrianglesTypeAreasToMakeGoodRectangles.
        AngTol = 15
        ' TriangleAreas is rebuilt with every triangle for the display calls that follow.
        ReDim TriangleAreas(NumberTriangles)
        For M As Integer = 1 To NumberTriangles
            With TriangleAreas(M)
                .TotalPoints = 3
                ReDim .Points(3)
                For N As Integer = 1 To 3
                    With .Points(N)
                        .X = PX(Triangle(N, M))
                        .Y = PY(Triangle(N, M))
                        .n = Triangle(N, M)
                    End With
                Next
            End With
        Next

        ' Opposite triangles
        ReDim OpTriangle(3, NumberTriangles)
        ' OpTriangle(v, t) is the available triangle across the side opposite vertex v of t, or 0
        ' if there is none. Example: side 1-2 is opposite vertex 3, so a neighbour there goes in
        ' OpTriangle(3, t). Sides lying on a beam stay 0, so merges that follow these links never
        ' join across a beam.
        For I = 1 To NumberTriangles
            If TriangleUsed(I) = False Then
                For J = 1 To 3
                    If J = 1 Then
                        EI = Triangle(1, I)
                        EJ = Triangle(2, I)
                        OpIndex1 = 3
                    ElseIf J = 2 Then
                        EI = Triangle(2, I)
                        EJ = Triangle(3, I)
                        OpIndex1 = 1
                    Else
                        EI = Triangle(3, I)
                        EJ = Triangle(1, I)
                        OpIndex1 = 2
                    End If
                    For K = I + 1 To NumberTriangles
                        If TriangleUsed(K) = False Then
                            For L = 1 To 3
                                If L = 1 Then
                                    NodeK = Triangle(1, K)
                                    NodeL = Triangle(2, K)
                                    OpIndex2 = 3
                                ElseIf L = 2 Then
                                    NodeK = Triangle(2, K)
                                    NodeL = Triangle(3, K)
                                    OpIndex2 = 1
                                Else
                                    NodeK = Triangle(3, K)
                                    NodeL = Triangle(1, K)
                                    OpIndex2 = 2
                                End If
                                If (EI = NodeK AndAlso EJ = NodeL) OrElse (EJ = NodeK AndAlso EI = NodeL) Then
                                    If Not IsBeamLine(NumberBeams, BeamI, BeamJ, EI, EJ) Then
                                        OpTriangle(OpIndex1, I) = K
                                        OpTriangle(OpIndex2, K) = I
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        Next
        ' Removes boundary slivers whose two angles at the open side are both under 3 degrees.
        ' Neighbours lose their links to each removed triangle.
        RemoveTriangleSharpEdgeAtBoundary(NumberTriangles, TriangleAngle, OpTriangle, TriangleUsed)
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - After removing sharp triangles at area edges", Answer, TriangleAreas,
                                                  NumberPoints, PX, PY, False, True, False)
        MeshingDisplayFormShowing = True
        ' First quad pass, with a 2 degree tolerance. A triangle pairs with a neighbour only when
        ' its angle opposite the shared side and the neighbour's opposite angle are both within 2
        ' degrees of 90.
        For I = 1 To NumberTriangles
            If TriangleUsed(I) = False AndAlso MergeForBestTriangle90Vs90(I, NumberTriangles, Triangle, OpTriangle, TriangleUsed,
                                        TriangleAngle, PX, PY, totAns, Answer, 2, False) Then
                MeshingDisplayFormShowing = False
                DisplayAreasForTestingForQuadAndTriangles("Tri to Quad", Answer, TriangleAreas, NumberPoints, PX, PY, False, True, False)
                MeshingDisplayFormShowing = True
            End If
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - Perfect Rectangles", Answer, TriangleAreas, NumberPoints, PX, PY,
                                                  False, True, False)
        MeshingDisplayFormShowing = True

        ' Triangles and angles at each node
        ReDim NodeTriangle(NumberPoints)
        ReDim NodeAngle(NumberPoints)
        For N As Integer = 1 To NumberPoints
            NodeTriangle(N).Total = 0
            NodeAngle(N).Total = 0
            ReDim NodeTriangle(N).Value(50)
            ReDim NodeAngle(N).Value(50)
            For M As Integer = 1 To NumberTriangles
                If TriangleUsed(M) = False Then
                    AddAngleTriangleAndAngleForNode(N, M, Triangle, TriangleAngle, NodeTriangle, NodeAngle)
                End If
            Next
            ReDim Preserve NodeTriangle(N).Value(NodeTriangle(N).Total)
            ReDim Preserve NodeAngle(N).Value(NodeAngle(N).Total)
        Next
        ' Each point gets up to four groups of consecutive fan triangles whose angles at the point
        ' sum to about 90 degrees, stored in Node90Triangle through Node90Triangle4.
        ' ReorderTriangle must first put the fan into adjacent order.
        ReDim Node90Triangle(NumberPoints)
        ReDim Node90Triangle2(NumberPoints)
        ReDim Node90Triangle3(NumberPoints)
        ReDim Node90Triangle4(NumberPoints)
        For N As Integer = 1 To NumberPoints
            Node90Triangle(N).Total = 0
            ReDim Node90Triangle(N).Value(0)
            Node90Triangle2(N).Total = 0
            ReDim Node90Triangle2(N).Value(0)
            Node90Triangle3(N).Total = 0
            ReDim Node90Triangle3(N).Value(0)
            Node90Triangle4(N).Total = 0
            ReDim Node90Triangle4(N).Value(0)
            ReorderTriangle(N, Triangle, NodeTriangle, NodeAngle)
            FindNode90Triangles(N, NodeTriangle, NodeAngle, Node90Triangle, Node90Triangle2, Node90Triangle3, Node90Triangle4)
        Next
        ' Chains that start at a right-angle triangle are merged first. The first two triangles of
        ' a chain become a quad, and the later chain triangles are spliced into that quad.
        For I = 1 To NumberTriangles
            If MergeTrianglesFor90TriangleToOnWard(I, NumberTriangles, Triangle, TriangleAngle, TriangleUsed, PX, PY,
                                                   TotIndex, IndexList) Then
                MergeTrianglesList(TotIndex, IndexList, NumberTriangles, Triangle, TriangleAngle, TriangleUsed, NumberPoints,
                                   PX, PY, totAns, Answer, TriangleAreas, NumberBeams, BeamI, BeamJ, False)
            End If
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - First phase of triangle merging (Part1)", Answer, TriangleAreas,
                                                  NumberPoints, PX, PY, False, True, False)
        MeshingDisplayFormShowing = True
        ' The quarter-turn groups are merged twice. The first pass requires the two-triangle quad
        ' to have four corners (TryToMakeQuadFirst True); the second pass drops that requirement.
        ' Each list is passed as a clone.
        For N As Integer = 1 To NumberPoints
            If Node90Triangle(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle(N).Total, CType(Node90Triangle(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, True)
            End If
            If Node90Triangle2(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle2(N).Total, CType(Node90Triangle2(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, True)
            End If
            If Node90Triangle3(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle3(N).Total, CType(Node90Triangle3(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, True)
            End If
            If Node90Triangle4(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle4(N).Total, CType(Node90Triangle4(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, True)
            End If
        Next
        For N As Integer = 1 To NumberPoints
            If Node90Triangle(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle(N).Total, CType(Node90Triangle(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, False)
            End If
            If Node90Triangle2(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle2(N).Total, CType(Node90Triangle2(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, False)
            End If
            If Node90Triangle3(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle3(N).Total, CType(Node90Triangle3(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, False)
            End If
            If Node90Triangle4(N).Total >= 2 Then
                MergeTrianglesList(Node90Triangle4(N).Total, CType(Node90Triangle4(N).Value.Clone(), Integer()), NumberTriangles,
                                   Triangle, TriangleAngle, TriangleUsed, NumberPoints, PX, PY, totAns, Answer, TriangleAreas,
                                   NumberBeams, BeamI, BeamJ, False)
            End If
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - First phase of triangle merging (Part2)", Answer, TriangleAreas,
                                                  NumberPoints, PX, PY, False, True, False)
        MeshingDisplayFormShowing = True

        ' Second phase
        For I = 1 To NumberTriangles
            ' Second phase: the 2 degree pass is repeated. Further passes then use tolerances of
            ' 10 to 40 degrees with both opposite angles tested. The last passes use 10 to 80
            ' degrees, testing only the first triangle's opposite angle plus a 150 degree cap on
            ' three angles of the quad.
            If TriangleUsed(I) = False AndAlso MergeForBestTriangle90Vs90(I, NumberTriangles, Triangle, OpTriangle, TriangleUsed,
                                        TriangleAngle, PX, PY, totAns, Answer, 2, False) Then
                MeshingDisplayFormShowing = False
                DisplayAreasForTestingForQuadAndTriangles("Tri to Quad", Answer, TriangleAreas, NumberPoints, PX, PY, False, True, False)
                MeshingDisplayFormShowing = True
            End If
        Next
        For AngLimit As Integer = 10 To 40 Step 10
            For I = 1 To NumberTriangles
                If TriangleUsed(I) = False AndAlso MergeForBestTriangle90Vs90(I, NumberTriangles, Triangle, OpTriangle, TriangleUsed,
                                            TriangleAngle, PX, PY, totAns, Answer, AngLimit, False) Then
                    MeshingDisplayFormShowing = False
                    DisplayAreasForTestingForQuadAndTriangles("Tri to Quad", Answer, TriangleAreas, NumberPoints, PX, PY, False, True, False)
                    MeshingDisplayFormShowing = True
                End If
            Next
        Next
        For AngLimit As Integer = 10 To 80 Step 10
            For I = 1 To NumberTriangles
                If TriangleUsed(I) = False AndAlso MergeForBestTriangle90Vs90(I, NumberTriangles, Triangle, OpTriangle, TriangleUsed,
                                            TriangleAngle, PX, PY, totAns, Answer, AngLimit, True) Then
                    MeshingDisplayFormShowing = False
                    DisplayAreasForTestingForQuadAndTriangles("Tri to Quad", Answer, TriangleAreas, NumberPoints, PX, PY, False, True, False)
                    MeshingDisplayFormShowing = True
                End If
            Next
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - After Second phase", Answer, TriangleAreas, NumberPoints, PX, PY,
                                                  False, True, False)
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - After Second phase", Answer, EmptyAreas, NumberPoints, PX, PY,
                                                  True, True, False)
        MeshingDisplayFormShowing = True
        For N As Integer = 1 To totAns
            ' Every area is made counter-clockwise here. The common-edge merge below walks both
            ' areas forward, and that walk assumes both share this orientation.
            Answer(N).MakeCounterClockWise()
        Next

        ' Third phase
        MargeUnHandledTrianglesWithAreas(NumberTriangles, Triangle, TriangleUsed, TriangleAngle, NumberBeams, BeamI, BeamJ,
                                         totAns, Answer, PX, PY, True, NumberColumnPoints, ColumnPts)
        ' Before this display, remaining triangles were absorbed into areas that share a side with
        ' them. The first call required the triangle's angles at that side to differ from 90 by
        ' more than 3 degrees; the second call drops that test. An insertion is kept only when the
        ' area's AngleQuality does not rise.
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - Area Triangle Merging1", Answer, TriangleAreas, NumberPoints, PX, PY,
                                                  True, True, False)
        MeshingDisplayFormShowing = ShowDisplay
        MargeUnHandledTrianglesWithAreas(NumberTriangles, Triangle, TriangleUsed, TriangleAngle, NumberBeams, BeamI, BeamJ,
                                         totAns, Answer, PX, PY, False, NumberColumnPoints, ColumnPts)
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - Area Triangle Merging2", Answer, TriangleAreas, NumberPoints, PX, PY,
                                                  True, True, False)
        MeshingDisplayFormShowing = ShowDisplay
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - After third phase", Answer, TriangleAreas, NumberPoints, PX, PY,
                                                  False, True, False)
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - After third phase", Answer, EmptyAreas, NumberPoints, PX, PY,
                                                  True, True, False)
        MeshingDisplayFormShowing = True
        For N As Integer = 1 To totAns
            ' Every area is marked alive, so the merge routines can retire an absorbed area by
            ' clearing its flag.
            Answer(N).alive = True
        Next
        ' A three-corner area with a right-angle corner absorbs the neighbouring area across the
        ' side that joins its other two corners.
        MergeRightAngleTrianglesTypeAreasToMakeGoodRectangles(totAns, Answer, AngTol, NumberBeams, BeamI, BeamJ)
        ' Compaction: live areas move down in order into 1..TotalAlive, then the array is trimmed.
        ' Example: alive flags T, F, T leave Answer(2) equal to the old Answer(3) and totAns equal
        ' to 2.
        TotalAlive = 0
        For N As Integer = 1 To totAns
            If Answer(N).alive = True Then
                TotalAlive += 1
                If N <> TotalAlive Then
                    Answer(TotalAlive) = Answer(N).Clone
                End If
            End If
        Next
        If TotalAlive <> totAns Then
            totAns = TotalAlive
            ReDim Preserve Answer(TotalAlive)
        End If
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - before Area Area Merging", Answer, TriangleAreas, NumberPoints, PX, PY,
                                                  True, True, False)
        MeshingDisplayFormShowing = True

        ' Area to area merging
        ReDim Connected(totAns)
        ' Connected(N) is False when area N has an inner angle under 40 degrees. Only pairs in
        ' which at least one area is like this are tried for merging.
        For N As Integer = 1 To totAns
            Connected(N) = True
            Dim angN() As Double = Answer(N).InnerAngles(False)
            For M As Integer = 1 To Answer(N).TotalPoints
                If angN(M) * 180 / Math.PI < 40 Then
                    Connected(N) = False
                    Exit For
                End If
            Next
        Next
        TotalAlive = 0
        change = False
        ' Each pass merges at most one J into each I, because Exit For leaves the J loop. Dead
        ' areas are then compacted together with their Connected flags, and the pass repeats until
        ' nothing merges.
        Do
            For I = 1 To totAns
                If Answer(I).alive = True Then
                    For J = I + 1 To totAns
                        If Answer(J).alive = True Then
                            If Connected(I) = False OrElse Connected(J) = False Then
                                Dim TotSeries As Integer = 0
                                Dim Series(0) As UdtIntegerIndex
                                If FindSeriesOfCommonEdgesInTwoAreas(I, J, Answer, NumberColumnPoints, ColumnPts, NumberBeams,
                                                                     BeamI, BeamJ, TotSeries, Series) Then
                                    ' These copies, taken before merging, are used only to display
                                    ' the before and after shapes.
                                    Dim AreaI As udtSpArea = Answer(I).Clone
                                    Dim AreaJ As udtSpArea = Answer(J).Clone
                                    If TwoAreasCommonEdgeSeriesMerging(I, J, Answer, NumberColumnPoints, ColumnPts, NumberBeams,
                                                                       BeamI, BeamJ, TotSeries, Series, AngTol) Then
                                        Answer(J).alive = False
                                        Connected(I) = True
                                        Connected(J) = True
                                        Dim angI() As Double = Answer(I).InnerAngles(False)
                                        For N As Integer = 1 To Answer(I).TotalPoints
                                            If angI(N) * 180 / Math.PI < 40 Then
                                                Connected(I) = False
                                                Exit For
                                            End If
                                        Next
                                        Dim DisplayArea(3) As udtSpArea
                                        DisplayArea(1) = AreaI.Clone
                                        DisplayArea(2) = AreaJ.Clone
                                        DisplayArea(3) = Answer(I).Clone
                                        MeshingDisplayFormShowing = False
                                        DisplayAreasForTestingForQuadAndTriangles("Quad to Quad - " & I & " &" & J, DisplayArea,
                                                                                  TriangleAreas, NumberPoints, PX, PY, True, True, False)
                                        MeshingDisplayFormShowing = True
                                        change = True
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            If change = False Then Exit Do
            TotalAlive = 0
            For N As Integer = 1 To totAns
                If Answer(N).alive = True Then
                    TotalAlive += 1
                    If N <> TotalAlive Then
                        Answer(TotalAlive) = Answer(N).Clone
                        Connected(TotalAlive) = Connected(N)
                    End If
                End If
            Next
            If TotalAlive <> totAns Then
                totAns = TotalAlive
                ReDim Preserve Answer(TotalAlive)
            End If
            MeshingDisplayFormShowing = ShowDisplay
            DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - During area area merging", Answer, TriangleAreas, NumberPoints,
                                                      PX, PY, True, True, False)
            MeshingDisplayFormShowing = True
            change = False
        Loop

        ' A tighter 5 degree tolerance is used for the three-corner area merge.
        AngTol = 5
        MergeTrianglesTypeAreasToMakeGoodRectangles(totAns, Answer, AngTol, NumberBeams, BeamI, BeamJ)
        TotalAlive = 0
        For N As Integer = 1 To totAns
            If Answer(N).alive = True Then
                TotalAlive += 1
                If N <> TotalAlive Then
                    Answer(TotalAlive) = Answer(N).Clone
                End If
            End If
        Next
        If TotalAlive <> totAns Then
            totAns = TotalAlive
            ReDim Preserve Answer(TotalAlive)
        End If
        ' Boundary triangles whose two angles at the open side are both under 10 degrees are
        ' dropped.
        RemoveSharpTriangleAtEdge(NumberTriangles, TriangleUsed, Triangle, TriangleAngle, OpTriangle)
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Before Merging Sharp", Answer, TriangleAreas, NumberPoints, PX, PY, True, True, False)
        DisplayAreasForTestingForQuadAndTriangles("Before Merging Sharp", Answer, TriangleAreas, NumberPoints, PX, PY, False, True, True)
        ' Triangles with a side, or a height over side 1-2, shorter than RunMaxMeshSize/5 try to
        ' merge across a side that is not a beam.
        MergeSharpAndSmallTriangles(NumberTriangles, TriangleUsed, Triangle, TriangleAngle, OpTriangle, PX, PY,
                                    NumberBeams, BeamI, BeamJ, totAns, Answer, NumberColumnPoints, ColumnPts)
        DisplayAreasForTestingForQuadAndTriangles("After Merging Sharp", Answer, TriangleAreas, NumberPoints, PX, PY, True, True, False)
        MeshingDisplayFormShowing = True

        ' The remaining triangles become areas
        For I = 1 To NumberTriangles
            ' Every triangle still available becomes a three-point area of its own, made
            ' counter-clockwise, and is then marked used.
            If TriangleUsed(I) = False Then
                totAns += 1
                ReDim Preserve Answer(totAns)
                With Answer(totAns)
                    Dim N1 As Integer = Triangle(1, I)
                    Dim N2 As Integer = Triangle(2, I)
                    Dim N3 As Integer = Triangle(3, I)
                    .TotalPoints = 3
                    ReDim .Points(3)
                    .Points(1).X = PX(N1)
                    .Points(1).Y = PY(N1)
                    .Points(2).X = PX(N2)
                    .Points(2).Y = PY(N2)
                    .Points(3).X = PX(N3)
                    .Points(3).Y = PY(N3)
                    .Points(1).n = N1
                    .Points(2).n = N2
                    .Points(3).n = N3
                    .MakeCounterClockWise()
                End With
                TriangleUsed(I) = True
            End If
        Next
        MeshingDisplayFormShowing = ShowDisplay
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - Final", Answer, TriangleAreas, NumberPoints, PX, PY, True, True, False)
        ReDim TriangleAreas(0)
        DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - Final", Answer, TriangleAreas, NumberPoints, PX, PY, True, True, False)
        MeshingDisplayFormShowing = True
        ' Areas occupy Answer(1..totAns); index 0 is unused.
        Return Answer
ErrorExit:
        ' Reached only through the error handler, which is installed in release mode; returns the
        ' areas built before the error.
        Return Answer
    End Function

    ''' <summary>
    ''' For each available triangle, looks for an area side equal to one of the triangle's sides and
    ''' splices the triangle's third point into that side, so the area gains one vertex. The
    ''' insertion is kept only if AngleQuality of the new shape is not above the old value;
    ''' otherwise the area is restored from a clone. The function returns True whatever happens.
    ''' </summary>
    Private Function MargeUnHandledTrianglesWithAreas(NumberTriangles As Integer, Triangle(,) As Integer,
                                             ByRef Triangleused() As Boolean, TriangleAng(,) As Double,
                                                      NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                                             ByRef totAns As Integer, ByRef Answer() As udtSpArea, Px() As Double, Py() As Double,
                                                      Check90AngleForTriangle As Boolean,
                                                      NumberColumnPoints As Integer, ColumnPts() As Integer) As Boolean

        Dim I, J, K, L As Integer
        Dim i5, i6 As Integer
        Dim ang(3) As Double
        Dim pt5, pt6, pt7, ptp As Integer
        Dim angp, angi As Double
        Dim Angtol As Double = 3
        For I = 1 To NumberTriangles
            If Triangleused(I) = False Then
                i5 = Triangle(1, I)
                pt5 = Triangle(2, I)
                pt6 = Triangle(3, I)
                For J = 1 To totAns
                    ' InnerAngles(True) gives degrees, as the comparisons with 90 show. Elsewhere
                    ' InnerAngles(False) is multiplied by 180/π, so it gives radians.
                    ang = Answer(J).InnerAngles(True)
                    For K = 1 To Answer(J).TotalPoints
                        L = K + 1
                        If L > Answer(J).TotalPoints Then L = 1
                        ' Sides with an end angle within 3 degrees of 90 are left alone, because
                        ' inserting a point on a side changes the angles at both of its ends.
                        If System.Math.Abs(ang(K) - 90) <= Angtol OrElse System.Math.Abs(ang(L) - 90) <= Angtol Then
                            Continue For
                        End If
                        ' Here we have small angle
                        i6 = Answer(J).Points(K).n
                        If K = Answer(J).TotalPoints Then
                            ptp = Answer(J).Points(1).n
                        Else
                            ptp = Answer(J).Points(K + 1).n
                        End If
                        If IsBeamLine(NumberBeams, BeamI, BeamJ, i6, ptp) Then Continue For
                        ' Now Check the common point
                        If i6 <> i5 AndAlso i6 <> pt5 AndAlso i6 <> pt6 Then Continue For
                        If ptp <> i5 AndAlso ptp <> pt5 AndAlso ptp <> pt6 Then Continue For
                        ' The triangle's third point is the sum of its three point numbers minus
                        ' the two shared ones. Example: triangle (3, 8, 15) sharing 8 and 15 gives
                        ' 26 - 8 - 15 = 3.
                        pt7 = i5 + pt5 + pt6 - i6 - ptp
                        Dim check As Boolean = False
                        ' With Check90AngleForTriangle set, the triangle's own angles at the two
                        ' shared ends must each differ from 90 by more than 3 degrees. The Select
                        ' picks the two angles other than the one at pt7.
                        If Check90AngleForTriangle = True Then
                            check = True
                            Select Case pt7
                                Case i5
                                    angp = TriangleAng(2, I)
                                    angi = TriangleAng(3, I)
                                Case pt5
                                    angp = TriangleAng(3, I)
                                    angi = TriangleAng(1, I)
                                Case pt6
                                    angp = TriangleAng(1, I)
                                    angi = TriangleAng(2, I)
                                Case Else
                                    check = False
                            End Select
                            If check = True Then
                                If System.Math.Abs(angp - 90) > Angtol AndAlso System.Math.Abs(angi - 90) > Angtol Then
                                    check = True
                                Else
                                    check = False
                                End If
                            End If
                        Else
                            check = True
                        End If

                        ' we need to check againest the triangles

                        If check = True Then
                            ' If pt7 is already a vertex of the area and forms an area side with
                            ' one of the shared ends, the insertion is refused when that side is a
                            ' beam.
                            Dim found As Boolean = False
                            For FF = 1 To Answer(J).TotalPoints
                                If Answer(J).Points(FF).n = pt7 Then
                                    found = True
                                    Exit For
                                End If
                            Next

                            If found Then
                                If Answer(J).FindEdgeIJ(pt7, i6) > 0 Then
                                    If IsBeamLine(NumberBeams, BeamI, BeamJ, i6, pt7) = True Then
                                        check = False
                                    End If
                                ElseIf Answer(J).FindEdgeIJ(pt7, ptp) > 0 Then
                                    If IsBeamLine(NumberBeams, BeamI, BeamJ, pt7, ptp) = True Then
                                        check = False
                                    End If
                                End If
                            End If
                        End If

                        If check = True Then
                            Dim PrevArea As udtSpArea
                            PrevArea = Answer(J).Clone
                            ' PrevAngle is the quality before the change, from the current angles.
                            ' The insertion stays when PrevAngle >= Alpha, so a lower AngleQuality
                            ' counts as better.
                            Dim PrevAngle As Double = Answer(J).AngleQuality(ang, False)
                            With Answer(J)
                                ' The point is inserted after position K: points K+1 to the end
                                ' shift up one place and pt7 goes into K+1, between i6 and ptp.
                                ' Example: [a,b,c,d] with K=2 becomes [a,b,pt7,c,d].
                                .TotalPoints += 1
                                ReDim Preserve .Points(.TotalPoints)
                                For II = .TotalPoints - 1 To K + 1 Step -1
                                    .Points(II + 1) = .Points(II).Clone
                                Next
                                .Points(K + 1).n = pt7
                                .Points(K + 1).X = Px(pt7)
                                .Points(K + 1).Y = Py(pt7)
                            End With

                            Dim tAng() As Double
                            tAng = Answer(J).InnerAngles(True)
                            Dim Alpha As Double
                            Alpha = Answer(J).AngleQuality(tAng, False)

                            If PrevAngle >= Alpha Then
                                Triangleused(I) = True
                                Exit For
                            Else
                                Answer(J) = PrevArea.Clone
                            End If
                        End If
                    Next
                    ' Once the triangle is absorbed, it stops searching the remaining areas.
                    If Triangleused(I) = True Then Exit For
                Next
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Variant without the beam and angle filters. It splices the triangle's third point into any
    ''' area side the triangle shares, and keeps the change when AngleQuality of the new shape,
    ''' computed with the True flag, is not above the old value.
    ''' </summary>
    Private Function MargeUnHandledTrianglesWithAreas(NumberTriangles As Integer, Triangle(,) As Integer,
                                             ByRef Triangleused() As Boolean,
                                            ByRef totAns As Integer, ByRef Answer() As udtSpArea, Px() As Double, Py() As Double) _
                                                                                                                               As Boolean

        Dim I, J, K, L As Integer
        Dim i5, i6 As Integer
        Dim ang(3) As Double
        Dim pt5, pt6, pt7, ptp As Integer
        For I = 1 To NumberTriangles
            If Triangleused(I) = False Then
                i5 = Triangle(1, I)
                pt5 = Triangle(2, I)
                pt6 = Triangle(3, I)
                For J = 1 To totAns
                    ang = Answer(J).InnerAngles(True)
                    For K = 1 To Answer(J).TotalPoints
                        i6 = Answer(J).Points(K).n
                        L = K + 1
                        If L > Answer(J).TotalPoints Then L = 1
                        If K = Answer(J).TotalPoints Then
                            ptp = Answer(J).Points(1).n
                        Else
                            ptp = Answer(J).Points(K + 1).n
                        End If
                        ' Now Check the common point
                        If i6 <> i5 AndAlso i6 <> pt5 AndAlso i6 <> pt6 Then Continue For
                        If ptp <> i5 AndAlso ptp <> pt5 AndAlso ptp <> pt6 Then Continue For
                        ' Third point of the triangle, found by the same sum-minus-two rule.
                        pt7 = i5 + pt5 + pt6 - i6 - ptp
                        Dim check As Boolean = True
                        If check = True Then
                            Dim found As Boolean = False
                            For FF = 1 To Answer(J).TotalPoints
                                If Answer(J).Points(FF).n = pt7 Then
                                    found = True
                                    Exit For
                                End If
                            Next
                        End If

                        If check = True Then
                            Dim PrevArea As udtSpArea
                            PrevArea = Answer(J).Clone
                            Dim PrevAngle As Double = Answer(J).AngleQuality(ang, False)
                            With Answer(J)
                                .TotalPoints += 1
                                ReDim Preserve .Points(.TotalPoints)
                                For II = .TotalPoints - 1 To K + 1 Step -1
                                    .Points(II + 1) = .Points(II).Clone
                                Next
                                .Points(K + 1).n = pt7
                                .Points(K + 1).X = Px(pt7)
                                .Points(K + 1).Y = Py(pt7)
                            End With

                            Dim tAng() As Double
                            tAng = Answer(J).InnerAngles(True)
                            Dim Alpha As Double
                            Alpha = Answer(J).AngleQuality(tAng, True)

                            If PrevAngle >= Alpha Then
                                Triangleused(I) = True
                                Exit For
                            Else
                                Answer(J) = PrevArea.Clone
                            End If
                        End If
                    Next
                    If Triangleused(I) = True Then Exit For
                Next
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Merges a list of triangle indices. Index(1) and Index(2) must first form a quad through
    ''' MergeTriangleIandJ; only then is each of Index(3..Tot) spliced into that newest area at
    ''' position totAns. The result is False only for a list with fewer than two entries.
    ''' </summary>
    Private Function MergeTrianglesList(Tot As Integer, Index() As Integer, NumberTriangles As Integer, Triangle(,) As Integer,
                                        TriangleAngle(,) As Double,
                                        ByRef TriangleUsed() As Boolean, NumberPoints As Integer, px() As Double, py() As Double,
                                        ByRef totAns As Integer, ByRef Answer() As udtSpArea, tt() As udtSpArea,
                                        NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                                        TryToMakeQuadFirst As Boolean) As Boolean
        If Tot <= 1 Then Return False
        Dim I, J As Integer
        I = Index(1)
        J = Index(2)
        If MergeTriangleIandJ(I, J, NumberTriangles, Triangle, TriangleUsed, px, py, totAns, Answer,
                                NumberBeams, BeamI, BeamJ, TryToMakeQuadFirst) = True Then
            MeshingDisplayFormShowing = False
            DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - " & Trim(I) & "," & Trim(J), Answer, tt, NumberPoints,
                                                      px, py, False, True, False)
            MeshingDisplayFormShowing = True
            TriangleUsed(I) = True
            TriangleUsed(J) = True
            For K = 3 To Tot
                ' totAns is passed twice: by value as the area index, pointing at the quad just
                ' added, and by reference as the area count.
                If MergeOneTriangleAndOneArea(Index(K), totAns, NumberTriangles, Triangle, TriangleUsed,
                                    NumberBeams, BeamI, BeamJ, totAns, Answer, px, py) _
                                                                                     = True Then
                    MeshingDisplayFormShowing = False
                    DisplayAreasForTestingForQuadAndTriangles("Tri to Quad - " & Trim(K), Answer, tt, NumberPoints,
                                                              px, py, False, True, False)
                    MeshingDisplayFormShowing = True
                    TriangleUsed(Index(K)) = True
                End If
            Next
        End If
        Return True
    End Function

    Private Function MergeTrianglesFor90TriangleToOnWard(I As Integer, NumberTriangles As Integer,
                                                       Triangle(,) As Integer, TriangleAngle(,) As Double,
                                                       ByRef TriangleUsed() As Boolean,
                                                       px() As Double, py() As Double,
                                                       ByRef Tot As Integer, ByRef Index() As Integer) As Boolean
        If TriangleUsed(I) = True Then Return False
        Dim angle As Double
        Dim J, K As Integer
        Dim t5, t6, t7 As Integer
        Dim pt3 As Integer
        Dim start As Boolean
        angle = TriangleAngle(1, I)
        Dim ang2 As Double = TriangleAngle(2, I)
        Dim ang3 As Double = TriangleAngle(3, I)
        Dim first As Boolean
        Dim p1, p2 As Integer
        Dim pd1, pd2 As Double
        Dim inlist() As Boolean
        ' inlist stops a triangle from joining twice. After every join the search restarts from
        ' the first triangle (GoTo Again).
        ReDim inlist(NumberTriangles)
        If System.Math.Abs(90 - angle) < 1 Then
            t5 = Triangle(1, I)
            t6 = Triangle(2, I)
            t7 = Triangle(3, I)
        ElseIf System.Math.Abs(90 - ang2) < 1 Then
            t5 = Triangle(2, I)
            t6 = Triangle(3, I)
            t7 = Triangle(1, I)
        ElseIf System.Math.Abs(90 - ang3) < 1 Then
            t5 = Triangle(3, I)
            t6 = Triangle(1, I)
            t7 = Triangle(2, I)
        Else
            Return False
        End If
        Dim ori5, ori6 As Integer
        ' ori5 and ori6 are the ends of the current search edge, which starts as the side opposite
        ' the right angle.
        ori5 = t6 : ori6 = t7
        ReDim Index(1)
        Tot = 1
        Index(1) = I
Again:
        For J = 1 To NumberTriangles
            If TriangleUsed(J) = False AndAlso J <> I AndAlso inlist(J) = False Then
                start = False : first = False
                p1 = 0 : p2 = 0
                ' p1 and p2 are the two edge points found in triangle J, in J's vertex order, and
                ' pd1 and pd2 are J's angles at them. GoTo nextK stops one vertex from being
                ' matched twice.
                For K = 1 To 3
                    If Triangle(K, J) = ori5 Then
                        If p1 = 0 Then
                            p1 = Triangle(K, J) : pd1 = TriangleAngle(K, J)
                            GoTo nextK
                        Else
                            p2 = Triangle(K, J) : pd2 = TriangleAngle(K, J)
                            Exit For
                        End If
                    End If
                    If Triangle(K, J) = ori6 Then
                        If p1 = 0 Then
                            p1 = Triangle(K, J) : pd1 = TriangleAngle(K, J)
                        Else
                            p2 = Triangle(K, J) : pd2 = TriangleAngle(K, J)
                            Exit For
                        End If
                    End If
nextK:
                Next
                If p1 > 0 AndAlso p2 > 0 Then
                    ' pt3 is J's third point. Example: J = (4, 8, 11) with edge points 4 and 8
                    ' gives 23 - 4 - 8 = 11.
                    pt3 = Triangle(1, J) + Triangle(2, J) + Triangle(3, J) - p1 - p2
                    If pd1 - 90 > 1 Then
                        inlist(J) = True
                        ori5 = pt3 : ori6 = p2
                    ElseIf pd2 - 90 > 1 Then
                        inlist(J) = True
                        ori5 = p1 : ori6 = pt3
                    End If
                    If inlist(J) = True Then
                        Tot += 1
                        ReDim Preserve Index(Tot)
                        Index(Tot) = J
                        GoTo Again
                    End If
                End If
            End If
        Next
        If Tot <= 1 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Counts how many points of the first triangle also appear in the second. The result is True
    ''' for two or three shared points, so identical triangles also pass.
    ''' </summary>
    Private Function TrianglesTwoNodesAreCommon(Node1I As Integer, Node1J As Integer, Node1K As Integer,
                                                Node2I As Integer, Node2J As Integer, Node2K As Integer) As Boolean
        Dim count As Integer = 0
        If Node1I = Node2I OrElse Node1I = Node2J OrElse Node1I = Node2K Then count += 1
        If Node1J = Node2I OrElse Node1J = Node2J OrElse Node1J = Node2K Then count += 1
        If Node1K = Node2I OrElse Node1K = Node2J OrElse Node1K = Node2K Then count += 1
        If count >= 2 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function MergeTriangleIandJ(I As Integer, J As Integer, NumberTriangles As Integer, Triangle(,) As Integer,
                                             ByRef TriangleUsed() As Boolean,
                                             px() As Double, py() As Double,
                                             ByRef totAns As Integer, ByRef Answer() As udtSpArea,
                                                      NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                                                      TryToMakeQuadFirst As Boolean) As Boolean
        If TriangleUsed(I) = True Then Return False

        Dim i1, j1, k1 As Integer
        Dim i2, j2, k2 As Integer
        Dim i3, j3, k3, k4, k5 As Integer
        Dim Area2 As udtSpArea
        i1 = Triangle(1, I)
        j1 = Triangle(2, I)
        k1 = Triangle(3, I)
        If J <= 0 OrElse TriangleUsed(J) = True Then GoTo NoMatch
        i2 = Triangle(1, J)
        j2 = Triangle(2, J)
        k2 = Triangle(3, J)

        If TrianglesTwoNodesAreCommon(i1, j1, k1, i2, j2, k2) = False Then GoTo NoMatch

        ' Find common node i   
        If i1 <> i2 AndAlso i1 <> j2 AndAlso i1 <> k2 Then
            i3 = i1
            j3 = j1
            k3 = k1
        ElseIf j1 <> i2 AndAlso j1 <> j2 AndAlso j1 <> k2 Then
            i3 = j1
            j3 = k1
            k3 = i1
        ElseIf k1 <> i2 AndAlso k1 <> j2 AndAlso k1 <> k2 Then
            i3 = k1
            j3 = i1
            k3 = j1
        End If
        ' Find different Node
        If i2 <> i1 AndAlso i2 <> j1 AndAlso i2 <> k1 Then
            k4 = i2
        ElseIf j2 <> i1 AndAlso j2 <> j1 AndAlso j2 <> k1 Then
            k4 = j2
        ElseIf k2 <> i1 AndAlso k2 <> j1 AndAlso k2 <> k1 Then
            k4 = k2
        End If

        If IsBeamLine(NumberBeams, BeamI, BeamJ, j3, k3) Then GoTo NoMatch
        If k4 <= 0 OrElse i3 <= 0 Then GoTo NoMatch
        ' Now try to establish a quad
        k5 = i3
        ' The quad runs i3, j3, k4, k3 around the shared side and is then made counter-clockwise.
        Area2.Initialize()
        Area2.TotalPoints = 4
        ReDim Area2.Points(4)
        Area2.Points(1).X = px(i3)
        Area2.Points(1).Y = py(i3)
        Area2.Points(2).X = px(j3)
        Area2.Points(2).Y = py(j3)
        Area2.Points(3).X = px(k4)
        Area2.Points(3).Y = py(k4)
        Area2.Points(4).X = px(k3)
        Area2.Points(4).Y = py(k3)
        Area2.Points(1).n = k5
        Area2.Points(2).n = j3
        Area2.Points(3).n = k4
        Area2.Points(4).n = k3
        Area2.MakeCounterClockWise()

        Dim tAng() As Double
        Dim NumberCorners As Integer
        Area2.MakeCounterClockWise()
        tAng = Area2.InnerAngles(False)
        Area2.FindCorners(tAng, NumberCorners, False)
        ' In strict mode the quad is kept only when FindCorners reports four corners.
        If TryToMakeQuadFirst = True Then
            ' we only make quad if there are 4 sharp corners
            If NumberCorners <> 4 Then
                GoTo NoMatch
            End If
        End If
        totAns = totAns + 1
        ReDim Preserve Answer(totAns)
        Answer(totAns) = Area2.Clone
        TriangleUsed(I) = True
        TriangleUsed(J) = True
        Return True
NoMatch:
        Return False

    End Function

    Private Function MergeForBestTriangle90Vs90(I As Integer, NumberTriangles As Integer,
                                             Triangle(,) As Integer, OpTriangles(,) As Integer,
                                             ByRef TriangleUsed() As Boolean, triangleAng(,) As Double,
                                             px() As Double, py() As Double,
                                             ByRef totAns As Integer, ByRef Answer() As udtSpArea, AngTol As Double,
                                             Optional CheckOneAngleOnly As Boolean = False) As Boolean
        If TriangleUsed(I) = True Then Return False

        Dim J2, J3 As Integer
        Dim J4, J5, J As Integer
        Dim pt1 As Integer
        Dim ang1, ang2, ang3, ang4, ang5, ang6 As Double
        ' Now see the connected triangle
        For J = 1 To 3
            J4 = OpTriangles(J, I)
            If J4 <= 0 Then GoTo NextJ
            If TriangleUsed(J4) = True Then GoTo NextJ
            J5 = Triangle(J, I)
            ang1 = triangleAng(J, I)
            ' Here the J4 th triangle does not used so far
            ' we need to do the merging 
            Select Case J
                Case 1
                    J2 = Triangle(2, I)
                    J3 = Triangle(3, I)
                    ang2 = triangleAng(2, I)
                    ang3 = triangleAng(3, I)
                Case 2
                    J2 = Triangle(3, I)
                    J3 = Triangle(1, I)
                    ang2 = triangleAng(3, I)
                    ang3 = triangleAng(1, I)
                Case 3
                    J2 = Triangle(1, I)
                    J3 = Triangle(2, I)
                    ang2 = triangleAng(1, I)
                    ang3 = triangleAng(2, I)
            End Select
            ' To decide whether the angle at J5 is close to 90
            If System.Math.Abs(ang1 - 90) >= AngTol Then GoTo NextJ
            ' The neighbour's point that is not on the shared side is its three-point sum minus J2
            ' and J3.
            pt1 = Triangle(1, J4) + Triangle(2, J4) + Triangle(3, J4)
            pt1 = pt1 - J2 - J3

            ' ang4 is the neighbour's angle at pt1; ang5 and ang6 are its other two angles in
            ' vertex order.
            If pt1 = Triangle(1, J4) Then
                ang4 = triangleAng(1, J4)
                ang5 = triangleAng(2, J4)
                ang6 = triangleAng(3, J4)
            ElseIf pt1 = Triangle(2, J4) Then
                ang4 = triangleAng(2, J4)
                ang5 = triangleAng(1, J4)
                ang6 = triangleAng(3, J4)
            ElseIf pt1 = Triangle(3, J4) Then
                ang4 = triangleAng(3, J4)
                ang5 = triangleAng(1, J4)
                ang6 = triangleAng(2, J4)
            End If

            ' c1 and c2 are cleared when one of I's side angles, or one of the neighbour's, is
            ' within 2 degrees of 90. Both are restored when ang2+ang5 or ang3+ang6 is within 2 of
            ' 90 or 270; otherwise a cleared c1 also clears c2. Only c2 decides whether to go on.
            ' Example: ang2 = 89 and ang5 = 1 clear c1, but their sum is 90, so both become True.
            Dim c1 As Boolean = True, c2 As Boolean = True
            If System.Math.Abs(ang2 - 90) < 2 OrElse System.Math.Abs(ang3 - 90) < 2 Then
                c1 = False
            End If
            If System.Math.Abs(ang5 - 90) < 2 OrElse System.Math.Abs(ang6 - 90) < 2 Then
                c2 = False
            End If
            Dim ang2p5, ang3p6 As Double
            ang2p5 = ang2 + ang5
            ang3p6 = ang3 + ang6
            If c1 = False OrElse c2 = False Then
                If System.Math.Abs(ang2p5 - 90) < 2 OrElse System.Math.Abs(ang3p6 - 90) < 2 Then
                    c1 = True
                    c2 = True
                ElseIf System.Math.Abs(ang2p5 - 270) < 2 OrElse System.Math.Abs(ang3p6 - 270) < 2 Then
                    c1 = True
                    c2 = True
                ElseIf c1 = False Then
                    c2 = False
                End If
            End If

            If c2 = True Then GoTo NewTri
            GoTo NextJ
NewTri:
            Dim CheckAngleLimitation As Boolean = False
            ' With CheckOneAngleOnly, the neighbour's angle at pt1 is not tested. Instead, three
            ' angles measured with d_angle between the quad's points must all be under 150
            ' degrees.
            If CheckOneAngleOnly = True Then
                ang1 = d_angle(px(J5), py(J5), px(J2), py(J2), px(pt1), py(pt1))
                ang2 = d_angle(px(J2), py(J2), px(pt1), py(pt1), px(J3), py(J3))
                ang3 = d_angle(px(pt1), py(pt1), px(J3), py(J3), px(J5), py(J5))
                If ang1 < 150 AndAlso ang2 < 150 AndAlso ang3 < 150 Then CheckAngleLimitation = True
            Else
                CheckAngleLimitation = True
            End If
            If CheckAngleLimitation = False Then GoTo NextJ

            ' In normal mode the neighbour's angle at pt1 must also be within AngTol of 90, so
            ' both angles opposite the shared side are near right angles.
            If CheckOneAngleOnly = False AndAlso System.Math.Abs(ang4 - 90) >= AngTol Then GoTo NextJ
            totAns = totAns + 1
            ReDim Preserve Answer(totAns)
            With Answer(totAns)
                .TotalPoints = 4
                ReDim .Points(4)
                .Points(1).X = px(J5)
                .Points(1).Y = py(J5)
                .Points(2).X = px(J2)
                .Points(2).Y = py(J2)
                .Points(3).X = px(pt1)
                .Points(3).Y = py(pt1)
                .Points(4).X = px(J3)
                .Points(4).Y = py(J3)
                .Points(1).n = J5
                .Points(2).n = J2
                .Points(3).n = pt1
                .Points(4).n = J3
                .MakeCounterClockWise()
            End With
            TriangleUsed(I) = True
            TriangleUsed(OpTriangles(J, I)) = True
            Return True
NextJ:
        Next
        Return False
    End Function

    ''' <summary>
    ''' Builds a candidate quad with each available neighbour, scores it, and adds the best one. A
    ''' candidate is dropped when an angle at the shared side is within 2 degrees of 90, or when one
    ''' of three d_angle values reaches 150. It is marked good when no inner angle of the quad
    ''' exceeds 150 degrees. Skewness and AspectRatio decide between good candidates.
    ''' </summary>
    Private Function MergeForBestTriangle(I As Integer, NumberTriangles As Integer,
                                             Triangle(,) As Integer, OpTriangles(,) As Integer,
                                             ByRef TriangleUsed() As Boolean, triangleAng(,) As Double,
                                             px() As Double, py() As Double,
                                             ByRef totAns As Integer, ByRef Answer() As udtSpArea) As Boolean
        If TriangleUsed(I) = True Then Return False
        Dim J, J1, J2, J3 As Integer
        Dim J4, J5, K As Integer
        Dim pt1 As Integer
        Dim ang1, ang2, ang3, ang4, ang5, ang6 As Double
        Dim ta4(3) As udtSpArea
        Dim ang(3) As Double
        Dim aspect(3) As Double
        Dim isgood(3) As Boolean
        ' Now see the connected triangle
        For J = 1 To 3
            J4 = OpTriangles(J, I)
            If J4 <= 0 Then GoTo NextJ
            If TriangleUsed(J4) = True Then GoTo NextJ
            J5 = Triangle(J, I)
            J1 = 0
            ' Here the J4 th triangle does not used so far
            ' we need to do the merging 
            Select Case J
                Case 1
                    J2 = Triangle(2, I)
                    J3 = Triangle(3, I)
                    ang2 = triangleAng(2, I)
                    ang3 = triangleAng(3, I)
                Case 2
                    J2 = Triangle(3, I)
                    J3 = Triangle(1, I)
                    ang2 = triangleAng(3, I)
                    ang3 = triangleAng(1, I)
                Case 3
                    J2 = Triangle(1, I)
                    J3 = Triangle(2, I)
                    ang2 = triangleAng(1, I)
                    ang3 = triangleAng(2, I)
            End Select
            ' The angles at the common edge must not be close to 90
            If System.Math.Abs(ang2 - 90) <= 2 OrElse System.Math.Abs(ang3 - 90) <= 2 Then GoTo NextJ
            pt1 = Triangle(1, J4) + Triangle(2, J4) + Triangle(3, J4)
            pt1 = pt1 - J2 - J3

            ang1 = d_angle(px(J5), py(J5), px(J2), py(J2), px(pt1), py(pt1))
            ang2 = d_angle(px(J2), py(J2), px(pt1), py(pt1), px(J3), py(J3))
            ang3 = d_angle(px(pt1), py(pt1), px(J3), py(J3), px(J5), py(J5))
            If ang1 >= 150 OrElse ang2 >= 150 OrElse ang3 >= 150 Then GoTo NextJ

            ta4(J).Initialize()
            With ta4(J)
                .TotalPoints = 4
                ReDim .Points(4)
                .Points(1).X = px(J5)
                .Points(1).Y = py(J5)
                .Points(2).X = px(J2)
                .Points(2).Y = py(J2)
                .Points(3).X = px(pt1)
                .Points(3).Y = py(pt1)
                .Points(4).X = px(J3)
                .Points(4).Y = py(J3)
                .Points(1).n = J5
                .Points(2).n = J2
                .Points(3).n = pt1
                .Points(4).n = J3
                .MakeCounterClockWise()
            End With
            Dim tAng() As Double
            Dim tEd() As Double
            tAng = ta4(J).InnerAngles(False)
            tEd = ta4(J).EdgeLengths

            isgood(J) = True
            For K = 1 To 4
                If tAng(K) * 180 / Math.PI > 150 Then
                    isgood(J) = False
                    Exit For
                End If
            Next
            ang(J) = ta4(J).Skewness(tAng)
            aspect(J) = ta4(J).AspectRatio(tEd)
NextJ:
        Next
        ' A good candidate whose Skewness is within 0.1 of 1 wins at once.
        K = 0
        For J = 1 To 3
            If isgood(J) = True AndAlso System.Math.Abs(ang(J) - 1.0#) < 0.1 Then
                K = J
                Exit For
            End If
        Next
        ' Otherwise the first good candidate K is compared with each later good candidate Kp. Kp
        ' replaces K when it is no worse in both skewness and aspect, when it brings aspect from
        ' above 2 to below 2, or when K's skewness is above 1/3 and Kp's aspect is below 1/3. Only
        ' the first good J serves as the starting point.
        If K = 0 Then
            For J = 1 To 3
                If isgood(J) = False Then GoTo NextJJ
                If K = 0 Then K = J
                Dim Kp As Integer
                For Kp = J + 1 To 3
                    If isgood(Kp) = True Then
                        If ang(K) >= ang(Kp) AndAlso aspect(K) >= aspect(Kp) Then
                            K = Kp
                        ElseIf aspect(K) > 2 AndAlso aspect(Kp) < 2 Then
                            K = Kp
                        ElseIf ang(K) > 1 / 3 AndAlso aspect(Kp) < 1 / 3 Then
                            K = Kp
                        End If
                    End If
                Next
NextJJ:
                If K > 0 Then Exit For
            Next
        End If
        ' If no candidate is good, K stays 0 and nothing is added.
        If K > 0 Then
            totAns = totAns + 1
            ReDim Preserve Answer(totAns)
            Answer(totAns) = ta4(K).Clone
            TriangleUsed(I) = True
            TriangleUsed(OpTriangles(K, I)) = True
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Looks through lines that have a triangle on each side for the line NodeI-NodeJ, takes the
    ''' triangle on the far side from i, and forms the quad node, NodeI, NodeK, NodeJ. NodeK is
    ''' passed by value and used only locally. With MoreThan90AngleNotAllowed, the quad also needs
    ''' every inner angle at most 115 degrees, skewness at least 0.25 and aspect ratio at most 2.
    ''' </summary>
    Private Function TryToMergeTriangles(i As Integer, node As Integer, NodeI As Integer, NodeJ As Integer,
                                             NodeK As Integer,
                                             NumberELines As Integer, ELineI() As Integer, ELineJ() As Integer,
                                              TriangleEachSide(,) As Integer, px() As Double, py() As Double,
                                             triangle(,) As Integer,
                                             ByRef totAns As Integer, ByRef Answer() As udtSpArea,
                                             ByRef isCommon() As Boolean,
                                             ByRef TriangleUsed() As Boolean,
                                             Optional MoreThan90AngleNotAllowed As Boolean = False) As Boolean
        Dim found As Boolean = False
        Dim ang1, ang2, ang3 As Double
        Dim J As Integer
        For J = 1 To NumberELines
            If TriangleEachSide(1, J) > 0 AndAlso TriangleEachSide(2, J) > 0 Then
                Dim NomatchTriangle As Integer = 0 ' this will return the other triangle number
                If NodeI = ELineI(J) AndAlso NodeJ = ELineJ(J) Then
                    ' The other triangle is the sum of the two triangle numbers on the line minus
                    ' i. Example: sides 14 and 22 with i = 14 give 22.
                    NomatchTriangle = TriangleEachSide(1, J) + TriangleEachSide(2, J) - i
                ElseIf NodeI = ELineJ(J) AndAlso NodeJ = ELineI(J) Then
                    NomatchTriangle = TriangleEachSide(1, J) + TriangleEachSide(2, J) - i
                End If
                If NomatchTriangle <= 0 Then Continue For
                If TriangleUsed(NomatchTriangle) = True Then Continue For
                NodeK = triangle(1, NomatchTriangle) + triangle(2, NomatchTriangle) + triangle(3, NomatchTriangle)
                NodeK = NodeK - NodeI - NodeJ
                ang1 = d_angle(px(node), py(node), px(NodeI), py(NodeI), px(NodeK), py(NodeK))
                ang2 = d_angle(px(NodeI), py(NodeI), px(NodeK), py(NodeK), px(NodeJ), py(NodeJ))
                ang3 = d_angle(px(NodeK), py(NodeK), px(NodeJ), py(NodeJ), px(node), py(node))
                ' Rules the candidate out when the angle at node or at NodeI is within 2 degrees
                ' of 90, or when any of the three angles is 150 or more.
                If System.Math.Abs(ang1 - 90) <= 2 Then Continue For
                If System.Math.Abs(ang2 - 90) <= 2 Then Continue For
                If ang1 >= 150 Then Continue For
                If ang2 >= 150 Then Continue For
                If ang3 >= 150 Then Continue For
                Dim New_Possible_Area As Boolean = False
                Dim newA As udtSpArea
                newA.Initialize()
                newA.TotalPoints = 4
                ReDim newA.Points(4)
                newA.Points(1).X = px(node)
                newA.Points(1).Y = py(node)
                newA.Points(2).X = px(NodeI)
                newA.Points(2).Y = py(NodeI)
                newA.Points(3).X = px(NodeK)
                newA.Points(3).Y = py(NodeK)
                newA.Points(4).X = px(NodeJ)
                newA.Points(4).Y = py(NodeJ)
                newA.Points(1).n = node
                newA.Points(2).n = NodeI
                newA.Points(3).n = NodeK
                newA.Points(4).n = NodeJ
                newA.MakeCounterClockWise()
                If MoreThan90AngleNotAllowed = True Then
                    Dim allower(4) As Double
                    Dim EdL(4) As Double
                    allower = newA.InnerAngles(False)
                    EdL = newA.EdgeLengths
                    New_Possible_Area = True
                    Dim I2 As Integer
                    For I2 = 1 To 4
                        If allower(I2) * 180 / Math.PI > 115 Then
                            New_Possible_Area = False
                            Exit For
                        End If
                    Next
                    Dim skew As Double
                    skew = newA.Skewness(allower)
                    If skew < 0.25 Then New_Possible_Area = False
                    Dim ASPECT As Double
                    ASPECT = newA.AspectRatio(EdL)
                    If ASPECT > 2 Then New_Possible_Area = False
                Else
                    New_Possible_Area = True
                End If
                If New_Possible_Area = True Then
                    totAns = totAns + 1
                    ReDim Preserve Answer(totAns)
                    Answer(totAns) = newA
                    ' The line is marked as no longer common, and both triangles are marked used.
                    isCommon(J) = False
                    TriangleUsed(i) = True
                    TriangleUsed(NomatchTriangle) = True
                    found = True
                    Exit For
                End If
            End If
        Next
        Return found
    End Function

    ''' <summary>
    ''' Length of the vector (x, y).
    ''' </summary>
    Private Function Hypot(ByRef x As Double, ByRef y As Double) As Double
        Return System.Math.Sqrt(Math.Pow(x, 2) + Math.Pow(y, 2))
    End Function
    ''' <summary>
    ''' True when Pt1-Pt2 matches any beam in either direction; it uses a linear scan over the
    ''' beams.
    ''' </summary>
    Friend Function IsBeamLine(NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer, Pt1 As Integer, Pt2 As Integer) As Boolean

        Dim K As Integer
        For K = 1 To NumberBeams
            If Pt1 = BeamI(K) AndAlso Pt2 = BeamJ(K) Then
                Return True
            ElseIf Pt2 = BeamI(K) AndAlso Pt1 = BeamJ(K) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds line I-J unless it already exists in either direction, and returns its index in both
    ''' cases. When the arrays are full, capacity grows by NumberPoints with ReDim Preserve, keeping
    ''' the existing lines.
    ''' </summary>
    Private Function AddOneELine(I As Integer, J As Integer, NumberPoints As Integer,
                                    ByRef NumberELines As Integer, ByRef MaxElines As Integer,
                                     ByRef ELineI() As Integer, ByRef ELineJ() As Integer) As Integer
        Dim K As Integer
        For K = 1 To NumberELines
            If ELineI(K) = I AndAlso ELineJ(K) = J Then
                Return K
            ElseIf ELineI(K) = J AndAlso ELineJ(K) = I Then
                Return K
            End If
        Next
        NumberELines += 1
        If NumberELines > MaxElines Then
            MaxElines = MaxElines + NumberPoints
            ReDim Preserve ELineI(MaxElines), ELineJ(MaxElines)
        End If
        ELineI(NumberELines) = I
        ELineJ(NumberELines) = J
        Return NumberELines
    End Function

    ''' <summary>
    ''' Applies the same rejection rule that the main routine uses inline. The result is True if i-j
    ''' already exists, or crosses an existing line at a point more than LengthTolerance from all
    ''' four endpoints with m or n strictly inside 0..1.
    ''' </summary>
    Private Function ELineIntersectionCheck(i As Integer, j As Integer, xi As Double, yi As Double, xj As Double, yj As Double,
                                         Numberelines As Integer, Elinei() As Integer, ELinej() As Integer,
                                         LengthTolerance As Double, Px() As Double, Py() As Double) As Boolean
        Dim check As Boolean = False
        For Index As Integer = 1 To Numberelines
            If (i = Elinei(Index) And j = ELinej(Index)) Or (i = ELinej(Index) And j = Elinei(Index)) Then
                check = True
                Exit For
            End If

            Dim xk As Double = Px(Elinei(Index))
            Dim yk As Double = Py(Elinei(Index))
            Dim xL As Double = Px(ELinej(Index))
            Dim yl As Double = Py(ELinej(Index))
            Dim m, n As Double
            If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xL, yl, m, n, True) Then
                Dim xm As Double = xi + (xj - xi) * m
                Dim ym As Double = yi + (yj - yi) * m
                If Math.Sqrt(Math.Pow(xi - xm, 2) + Math.Pow(yi - ym, 2)) > LengthTolerance AndAlso
                    Math.Sqrt(Math.Pow(xj - xm, 2) + Math.Pow(yj - ym, 2)) > LengthTolerance AndAlso
                               Math.Sqrt(Math.Pow(xk - xm, 2) + Math.Pow(yk - ym, 2)) > LengthTolerance AndAlso
                    Math.Sqrt(Math.Pow(xL - xm, 2) + Math.Pow(yl - ym, 2)) > LengthTolerance AndAlso
                    ((m > 0 And m < 1) Or (n > 0 And n < 1)) Then
                    check = True
                    Exit For
                End If
            End If
        Next
        Return check
    End Function

    ''' <summary>
    ''' True when a column point other than i and j lies on segment i-j, using the collinearity test
    ''' within lengthTolerance/10000. It is also True when such a point lies within RunMaxMeshSize/2
    ''' of the line while i-j is the longest side of the triangle they form. The k argument serves
    ''' only as the loop variable.
    ''' </summary>
    Private Function FirstCheck(i As Integer, j As Integer, k As Integer, NumberColumnPoints As Integer,
                                 ColumnPts() As Integer, Px() As Double, Py() As Double, lengthTolerance As Double) As Boolean

        Dim check As Boolean = False
        Dim DistIJ As Double = Math.Sqrt(Math.Pow(Px(i) - Px(j), 2) + Math.Pow(Py(i) - Py(j), 2))
        For P = 1 To NumberColumnPoints
            k = ColumnPts(P)
            If k <> i And k <> j Then
                Dim Distik As Double = Math.Sqrt(Math.Pow(Px(i) - Px(k), 2) + Math.Pow(Py(i) - Py(k), 2))
                Dim Distjk As Double = Math.Sqrt(Math.Pow(Px(j) - Px(k), 2) + Math.Pow(Py(j) - Py(k), 2))
                If System.Math.Abs(DistIJ - Distik - Distjk) < lengthTolerance / 10000 Then
                    check = True
                    Exit For
                ElseIf DistanceBetweenLineAndPoint(Px(i), Py(i), Px(j), Py(j), Px(k), Py(k)) < RunMaxMeshSize / 2.0 Then
                    ' to avoid a triangle with one point so close to the line
                    If DistIJ > Distik AndAlso DistIJ > Distjk Then
                        check = True
                        Exit For
                    End If
                End If
            End If
        Next
        Return check

    End Function

    ''' <summary>
    ''' True when i-j crosses, at an interior point, a line between two column points at positions
    ''' after StartColumnIndex, and that line is shorter than i-j. check starts out False.
    ''' </summary>
    Private Function SecondCheck(i As Integer, j As Integer, k As Integer, StartColumnIndex As Integer,
                                  NumberColumnPoints As Integer, ColumnPts() As Integer,
                                  lengthTolerance As Double, px() As Double, py() As Double) As Boolean

        Dim check As Boolean

        Dim xi As Double = px(i)
        Dim yi As Double = py(i)
        Dim xj As Double = px(j)
        Dim yj As Double = py(j)
        Dim DistLimit As Double = Math.Sqrt(Math.Pow(xi - xj, 2) + Math.Pow(yi - yj, 2))

        For k1 As Integer = StartColumnIndex + 1 To NumberColumnPoints
            k = ColumnPts(k1)
            For l As Integer = k1 + 1 To NumberColumnPoints
                Dim L1 As Integer = ColumnPts(l)
                If k = i AndAlso L1 = j Then
                    GoTo goNext
                ElseIf k = j AndAlso L1 = i Then
                    GoTo goNext
                End If

                Dim xk As Double = px(k)
                Dim yk As Double = py(k)
                Dim xl As Double = px(L1)
                Dim yL As Double = py(L1)
                Dim m, n As Double
                If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xl, yL, m, n, True) = True Then

                    Dim xm As Double = xi + (xj - xi) * m
                    Dim ym As Double = yi + (yj - yi) * m
                    If Math.Sqrt(Math.Pow(xi - xm, 2) + Math.Pow(yi - ym, 2)) > lengthTolerance AndAlso
                        Math.Sqrt(Math.Pow(xj - xm, 2) + Math.Pow(yj - ym, 2)) > lengthTolerance AndAlso
                                   Math.Sqrt(Math.Pow(xk - xm, 2) + Math.Pow(yk - ym, 2)) > lengthTolerance AndAlso
                        Math.Sqrt(Math.Pow(xl - xm, 2) + Math.Pow(yL - ym, 2)) > lengthTolerance AndAlso
                        ((m > 0 And m < 1) Or (n > 0 And n < 1)) Then
                        Dim DistKL As Double = Math.Sqrt(Math.Pow(px(k) - px(L1), 2) + Math.Pow(py(k) - py(L1), 2))
                        If DistKL < DistLimit Then
                            check = True
                            Exit For
                        End If
                    End If
                End If
goNext:
            Next l
        Next k1
        Return check
    End Function

    ''' <summary>
    ''' Connects each mid point from the column-line splitting to each column point. A line is
    ''' skipped when it exists or crosses an existing line, fails FirstCheck, or cuts an area
    ''' containing both ends. The function returns True.
    ''' </summary>
    Private Function AddELinesForIntermediateMidPoints(NumberColumnPoints As Integer, ColumnPts() As Integer,
                    NumberPoints As Integer, PX() As Double, PY() As Double, NumberMidPoints As Integer, MidPoints() As Integer,
                                        ByRef NumberELines As Integer, ByRef MaxELines As Integer,
                                        ByRef ELineI() As Integer, ByRef ELineJ() As Integer, LengthTolerance As Double,
                                                       NumberAreas As Integer, Areas() As udtSpArea) As Boolean
        Dim I, J, K As Integer
        Dim xi, yi, xj, yj As Double
        Dim check As Boolean
        For M As Integer = 1 To NumberMidPoints
            I = MidPoints(M)
            xi = PX(I)
            yi = PY(I)

            For J1 As Integer = 1 To NumberColumnPoints
                J = ColumnPts(J1)
                xj = PX(J)
                yj = PY(J)

                check = ELineIntersectionCheck(I, J, xi, yi, xj, yj, NumberELines, ELineI, ELineJ, LengthTolerance, PX, PY)
                If check = True Then GoTo nextj
                ' First Check
                check = FirstCheck(I, J, K, NumberColumnPoints, ColumnPts, PX, PY, LengthTolerance)
                If check = True Then GoTo nextj

                ' Second Check
                SecondCheck(I, J, K, 0, NumberColumnPoints, ColumnPts, LengthTolerance, PX, PY)

                If I <> J AndAlso LineIntersectingAreas(xi, yi, xj, yj, NumberAreas, Areas) = False Then AddOneELine(I, J, NumberPoints, NumberELines, MaxELines, ELineI, ELineJ)
nextj:
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Tries every pair of non-area points I &lt; J as a new line. A pair is rejected if it exists
    ''' or crosses a nearby line, or if a column point close to both ends lies on it. It is also
    ''' rejected if a nearby point would form a triangle with it that has an angle under 10 degrees.
    ''' With DoExtraCheck, it is further tested against linked column points close to it and against
    ''' lines between points near I. Pairs that pass and cut no area are appended.
    ''' </summary>
    Friend Function CreateLinesForPoints(NumberPoints As Integer, PX() As Double, PY() As Double,
                ByRef NumberELines As Integer, ByRef MaxELines As Integer,
                      ByRef ELineI() As Integer, ByRef ElineJ() As Integer, NumberColumnPoints As Integer, ColumnPts() As Integer,
                      IsAreaPoint() As Boolean, LengthTolerance As Double, NumberAreas As Integer, Areas() As udtSpArea,
                                         DoExtraCheck As Boolean) As Boolean
        Dim I, J, K As Integer
        Dim xi, yi, xj, yj As Double
        Dim dummyI, dummyJ As Integer
        Dim DistIJ, DistI, DistJ As Double
        Dim check As Boolean
        Dim LineXMin, LineXMax, LineYMin, LineYMax As Double
        Dim DistMatrix() As UdtDistanceIndex
        ' Row n of DistMatrix: Distance(k) is the distance from point n to point k, indexed by
        ' point number, and Index lists the point numbers in order of increasing distance.
        DistMatrix = EstablishDistanceMatrixForPoints(NumberPoints, PX, PY)

        For I = 1 To NumberPoints
            If IsAreaPoint(I) = False Then
                dummyI = I
                xi = PX(dummyI)
                yi = PY(dummyI)
                Dim ColI As Boolean = IsColumnPoint(I, NumberColumnPoints, ColumnPts)
                For J = I + 1 To NumberPoints
                    If IsAreaPoint(J) = False Then
                        Dim ColJ As Boolean = IsColumnPoint(J, NumberColumnPoints, ColumnPts)
                        dummyJ = J
                        xj = PX(dummyJ)
                        yj = PY(dummyJ)
                        LineXMin = PX(dummyI)
                        LineXMax = PX(dummyI)
                        LineYMin = PY(dummyI)
                        LineYMax = PY(dummyI)
                        If LineXMin > PX(dummyJ) Then LineXMin = PX(dummyJ)
                        If LineXMax < PX(dummyJ) Then LineXMax = PX(dummyJ)
                        If LineYMin > PY(dummyJ) Then LineYMin = PY(dummyJ)
                        If LineYMax < PY(dummyJ) Then LineYMax = PY(dummyJ)
                        ' The box around the line is widened by Dimensions.LengthTol on each side,
                        ' so even an axis-parallel line gets a box with nonzero width.
                        LineXMin = LineXMin - Dimensions.LengthTol
                        LineXMax = LineXMax + Dimensions.LengthTol
                        LineYMin = LineYMin - Dimensions.LengthTol
                        LineYMax = LineYMax + Dimensions.LengthTol
                        ' Only existing lines whose endpoints are not both beyond one side of the
                        ' box are tested for crossing.
                        check = LineIntersecingOtherLines(I, J, PX, PY, IsAreaPoint, NumberELines,
                                                          ELineI, ElineJ, LengthTolerance, LineXMin, LineXMax, LineYMin,
                                                          LineYMax)

                        If check = True Then GoTo nextJ

                        DistIJ = Math.Sqrt(Math.Pow(PX(I) - PX(J), 2) + Math.Pow(PY(I) - PY(J), 2))

                        ' 1. if it cuts any lines
                        ' Check if the newline has any  unwanted intersection with any x-Column Line
                        For P As Integer = 1 To NumberColumnPoints
                            K = ColumnPts(P)
                            ' we need to check whether k is far from Line I-J
                            If K <> I And K <> J AndAlso
                               DistMatrix(I).Distance(K) < DistIJ AndAlso DistMatrix(J).Distance(K) < DistIJ Then
                                If PointIsWithinLimits(PX(K), PY(K), LineXMin, LineXMax, LineYMin, LineYMax) = True Then
                                    DistI = DistMatrix(I).Distance(K)
                                    DistJ = DistMatrix(J).Distance(K)
                                    If System.Math.Abs(DistIJ - DistI - DistJ) < LengthTolerance / 10000 Then
                                        check = True
                                        Exit For
                                    ElseIf ColI = True Then
                                        If DoExtraCheck = True Then
                                            If LineIJExists(I, K, NumberELines, ELineI, ElineJ) = True Then
                                                If DistanceBetweenLineAndPoint(PX(I), PY(I), PX(J), PY(J), PX(K), PY(K)) < RunMaxMeshSize / 2.0 AndAlso
                                                   DistIJ > DistI AndAlso DistIJ > DistJ Then
                                                    ' to avoid a triangle with one point so close to the line
                                                    check = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    ElseIf ColJ = True Then
                                        If DoExtraCheck = True Then
                                            If LineIJExists(J, K, NumberELines, ELineI, ElineJ) = True Then
                                                If DistanceBetweenLineAndPoint(PX(I), PY(I), PX(J), PY(J), PX(K), PY(K)) < RunMaxMeshSize / 2.0 AndAlso
                                                           DistIJ > DistI AndAlso DistIJ > DistJ Then
                                                    ' to avoid a triangle with one point so close to the line
                                                    check = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next P
                        '
                        ' Check if the newline has any  unwanted intersection with any Line
                        ' this IF check is to avoid this line go through nodes that is not in the column line
                        If check = False Then
                            For K = 1 To NumberPoints ' There is a chance that the line might go through some other x-
                                ' column line. Please check for it
                                If K <> I And K <> J AndAlso
                                   DistMatrix(I).Distance(K) < DistIJ AndAlso DistMatrix(J).Distance(K) < DistIJ Then
                                    If PointIsWithinLimits(PX(K), PY(K), LineXMin - RunMaxMeshSize / 5.0,
                                                LineXMax + RunMaxMeshSize / 5.0, LineYMin - RunMaxMeshSize / 5.0, LineYMax + RunMaxMeshSize / 5.0) =
                                                                             True Then
                                        DistI = DistMatrix(I).Distance(K)
                                        DistJ = DistMatrix(J).Distance(K)
                                        If System.Math.Abs(DistIJ - DistI - DistJ) < 3 * LengthTolerance Then
                                            check = True
                                            Exit For
                                        ElseIf DistanceBetweenLineAndPoint(PX(I), PY(I), PX(J), PY(J), PX(K), PY(K)) < RunMaxMeshSize / 5.0 Then
                                            ' The triangle is made counter-clockwise before
                                            ' InnerAngles(True) gives its angles in degrees.
                                            Dim ATemp As udtSpArea, tAng() As Double
                                            ATemp.TotalPoints = 3
                                            ReDim ATemp.Points(3)
                                            ATemp.Points(1).X = PX(I)
                                            ATemp.Points(1).Y = PY(I)
                                            ATemp.Points(2).X = PX(J)
                                            ATemp.Points(2).Y = PY(J)
                                            ATemp.Points(3).X = PX(K)
                                            ATemp.Points(3).Y = PY(K)
                                            ATemp.MakeCounterClockWise()
                                            tAng = ATemp.InnerAngles(True)
                                            Dim Refinesize As Double = 10.0
                                            If tAng(1) < Refinesize OrElse tAng(2) < Refinesize OrElse tAng(3) < Refinesize Then
                                                check = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next K
                        End If
                        If DoExtraCheck = True Then
                            If check = False Then
                                ' Final extra test, against lines between pairs of points near I.
                                check = FindLineIntersectingOtherColumnLines(I, J, PX, PY, LineXMin, LineXMax, LineYMin, LineYMax,
                                                                             DistMatrix, DistIJ, LengthTolerance)
                            End If

                        End If
nextJ:
                        ' check is still True when the jump came from the existing-line or
                        ' crossing test, so those pairs are not added.
                        If check = False Then
                            ' Add the line
                            If I <> J AndAlso LineIntersectingAreas(xi, yi, xj, yj, NumberAreas, Areas) = False Then
                                NumberELines += 1
                                If NumberELines > MaxELines Then
                                    MaxELines += NumberPoints
                                    ReDim Preserve ELineI(MaxELines), ElineJ(MaxELines)
                                End If
                                ELineI(NumberELines) = I
                                ElineJ(NumberELines) = J
                            End If
                        End If
                    End If
                Next J
            End If
        Next I
        Return True
    End Function

    ''' <summary>
    ''' Tests whether i-j crosses a segment between two of the points nearest to i. Only points
    ''' whose sorted distance from i is below Dist1, the length of i-j, take part. Pairs are tested
    ''' only if their segment is shorter than Dist1 and reaches the box. The first interior crossing
    ''' returns True.
    ''' </summary>
    Private Function FindLineIntersectingOtherColumnLines(i As Integer, j As Integer, PX() As Double, PY() As Double,
                                            LineXMin As Double, LineXmax As Double, LineYMin As Double, LineYMax As Double,
                        DistMatrix() As UdtDistanceIndex, Dist1 As Double,
                                                          LengthTolerance As Double) As Boolean
        Dim xi, yi, xj, yj, xk, yk, xL, yL As Double
        Dim check As Boolean = False
        Dim LocI, LocL2 As Integer

        xi = PX(i)
        yi = PY(i)
        xj = PX(j)
        yj = PY(j)
        Dim LoopLength As Integer = 0

        ' LoopLength counts the leading SortedDistance entries that are below Dist1. If there are
        ' none it stays 0, and no pair is tested.
        For m = 1 To DistMatrix(i).Total
            If DistMatrix(i).SortedDistance(m) >= Dist1 Then Exit For
            LoopLength = m
        Next

        ' First Check LX and LY lines (existing column line)
        For k = 1 To LoopLength
            LocI = DistMatrix(i).Index(k)
            For l As Integer = k + 1 To LoopLength
                LocL2 = DistMatrix(i).Index(l)

                If LocI = i AndAlso LocL2 = j Then
                    GoTo nextL
                ElseIf LocI = j AndAlso LocL2 = i Then
                    GoTo nextL
                End If
                xk = PX(LocI)
                yk = PY(LocI)
                xL = PX(LocL2)
                yL = PY(LocL2)
                ' this check is to see if the line k-l is inside dist (or reduce the search engine
                If (Math.Sqrt(Math.Pow(PX(LocI) - PX(LocL2), 2) + Math.Pow(PY(LocI) - PY(LocL2), 2))) >= Dist1 Then GoTo nextL
                ' A segment whose endpoints are both beyond the same side of the box cannot cross
                ' i-j inside it, so it is skipped.
                If LineIsWithinLimits(xk, yk, xL, yL, LineXMin, LineXmax, LineYMin, LineYMax) = False Then GoTo nextL


                Dim m, n As Double
                check = False
                If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xL, yL, m, n, True) = True Then

                    Dim xm As Double = xi + (xj - xi) * m
                    Dim ym As Double = yi + (yj - yi) * m
                    If Math.Sqrt(Math.Pow(xi - xm, 2) + Math.Pow(yi - ym, 2)) > LengthTolerance AndAlso
                        Math.Sqrt(Math.Pow(xj - xm, 2) + Math.Pow(yj - ym, 2)) > LengthTolerance AndAlso
                               Math.Sqrt(Math.Pow(xk - xm, 2) + Math.Pow(yk - ym, 2)) > LengthTolerance AndAlso
                    Math.Sqrt(Math.Pow(xL - xm, 2) + Math.Pow(yL - ym, 2)) > LengthTolerance AndAlso
                    ((m > 0 And m < 1) Or (n > 0 And n < 1)) Then
                        check = True
                        Return check
                    End If
                End If
nextL:
            Next l
        Next k


        ' First Check LX and line - other column points
        LoopLength = 0
        ' The prefix count and the pair scan run a second time using the same rules.
        For m = 1 To DistMatrix(i).Total
            If DistMatrix(i).SortedDistance(m) >= Dist1 Then Exit For
            LoopLength = m
        Next

        ' First Check LX and LY lines (existing column line)
        For k = 1 To LoopLength
            LocI = DistMatrix(i).Index(k)
            For l As Integer = k + 1 To LoopLength
                LocL2 = DistMatrix(i).Index(l)
                If LocI = i AndAlso LocL2 = j Then
                    GoTo next1
                ElseIf LocI = j AndAlso LocL2 = i Then
                    GoTo next1
                End If
                xk = PX(LocI)
                yk = PY(LocI)
                xL = PX(LocL2)
                yL = PY(LocL2)
                ' this check is to see if the line k-l is inside dist (or reduce the search engine
                If (Math.Sqrt(Math.Pow(PX(LocI) - PX(LocL2), 2) + Math.Pow(PY(LocI) - PY(LocL2), 2))) >= Dist1 Then GoTo next1

                If LineIsWithinLimits(xk, yk, xL, yL, LineXMin, LineXmax, LineYMin, LineYMax) = False Then GoTo next1
                Dim m, n As Double
                check = False
                If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xL, yL, m, n, True) = True Then

                    Dim xm As Double = xi + (xj - xi) * m
                    Dim ym As Double = yi + (yj - yi) * m
                    If Math.Sqrt(Math.Pow(xi - xm, 2) + Math.Pow(yi - ym, 2)) > LengthTolerance AndAlso
                        Math.Sqrt(Math.Pow(xj - xm, 2) + Math.Pow(yj - ym, 2)) > LengthTolerance AndAlso
                                   Math.Sqrt(Math.Pow(xk - xm, 2) + Math.Pow(yk - ym, 2)) > LengthTolerance AndAlso
                        Math.Sqrt(Math.Pow(xL - xm, 2) + Math.Pow(yL - ym, 2)) > LengthTolerance AndAlso
                        ((m > 0 And m < 1) Or (n > 0 And n < 1)) Then
                        check = True
                        Return check
                    End If
                End If
next1:
            Next l
        Next k

        Return check
    End Function

    ''' <summary>
    ''' Computes all pairwise distances once, filling the symmetric n by n table, and lists each
    ''' point's neighbours by distance. Array.Sort sorts a copy of the row as keys and reorders
    ''' Index with it over entries 1..NumberPoints, so Distance stays indexed by point number.
    ''' Example: points at x = 0, 3, 1 give row 1 Distance (0, 3, 1) and Index (1, 3, 2).
    ''' </summary>
    Private Function EstablishDistanceMatrixForPoints(NumberPoints As Integer, PX() As Double,
                                                      PY() As Double) As UdtDistanceIndex()
        Dim DistMatrix(NumberPoints) As UdtDistanceIndex
        For I1 As Integer = 1 To NumberPoints
            With DistMatrix(I1)
                .Total = NumberPoints
                ReDim .Index(.Total), .Distance(.Total)
            End With
        Next

        For i2 As Integer = 1 To NumberPoints
            DistMatrix(i2).Index(i2) = i2
            DistMatrix(i2).Distance(i2) = 0.0#
            For J2 As Integer = i2 + 1 To NumberPoints
                Dim DistI2 As Double = Math.Sqrt(Math.Pow(PX(i2) - PX(J2), 2) + Math.Pow(PY(i2) - PY(J2), 2))
                DistMatrix(i2).Distance(J2) = DistI2
                DistMatrix(i2).Index(J2) = J2
                DistMatrix(J2).Distance(i2) = DistI2
                DistMatrix(J2).Index(i2) = i2
            Next J2
        Next i2
        ' Sort it
        For i3 As Integer = 1 To NumberPoints
            Dim sortarray(NumberPoints) As Double
            For J3 As Integer = 1 To NumberPoints
                sortarray(J3) = DistMatrix(i3).Distance(J3)
            Next
            Array.Sort(sortarray, DistMatrix(i3).Index, 1, NumberPoints)
        Next i3
        Return DistMatrix
    End Function

    ''' <summary>
    ''' True when the point lies inside the box or on its border; the bounds are inclusive.
    ''' </summary>
    Friend Function PointIsWithinLimits(x As Double, y As Double,
                                        XMin As Double, Xmax As Double, YMin As Double, YMax As Double) As Boolean
        ' check point x,y is inside limit XMin, XMax, Ymin and YMax
        If x < XMin Then
            Return False
        ElseIf x > Xmax Then
            Return False
        ElseIf y < YMin Then
            Return False
        ElseIf y > YMax Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' A cheap rejection test: False only when both endpoints lie beyond the same side of the box.
    ''' True does not prove that the segment enters the box, because a segment passing a corner
    ''' diagonally still passes. Example: box 0..1 on both axes and segment (2,0.5)-(3,2) gives
    ''' False, since both x values exceed 1.
    ''' </summary>
    Friend Function LineIsWithinLimits(xi As Double, yi As Double, xj As Double, yj As Double,
                                       XMin As Double, Xmax As Double, YMin As Double, YMax As Double) As Boolean
        ' Check x-coordiante
        If xi < XMin AndAlso xj < XMin Then
            Return False
        ElseIf xi > Xmax AndAlso xj > Xmax Then
            Return False
        ElseIf yi < YMin AndAlso yj < YMin Then
            Return False
        ElseIf yi > YMax AndAlso yj > YMax Then
            Return False
        Else
            Return True
        End If
    End Function

    Friend Function LineIntersectingAreas(x1 As Double, y1 As Double, x2 As Double, y2 As Double,
                                          NumberAreas As Integer, Areas() As udtSpArea) As Boolean

        ' Purpose of this function:-
        ' Return true if the given line cut or intersect any area edge line
        ' If the line is inside the area or atleast cut one line of area then this function
        ' will return true

        Dim L1 As New udtSpLine
        Dim L2 As New udtSpLine
        L1.Initialize()
        L1.pt1.X = x1 : L1.pt1.Y = y1
        L1.Pt2.X = x2 : L1.Pt2.Y = y2

        Dim xk As Double, yk As Double, xL As Double, yl As Double, dL As Double
        Dim m As Double, n As Double
        Dim tot As Double = Math.Sqrt(Math.Pow(x2 - x1, 2.0#) + Math.Pow(y2 - y1, 2.0#))

        ' Only areas that contain both endpoints by PointInSide are examined, so a line with one
        ' end outside an area is not tested against that area. Area limits are refreshed on every
        ' call.
        For I = 1 To NumberAreas
            Areas(I).Updatelimits()
            If Areas(I).PointInSide(x1, y1) = True AndAlso
                    Areas(I).PointInSide(x2, y2) = True Then

                'The line is within the limit of the area
                'If the line meets with the area edge at a point very close to the line end,
                'then we do not count it as cut

                For J = 1 To Areas(I).TotalPoints
                    L2.Initialize()
                    L2.pt1 = Areas(I).Points(J)
                    If J = Areas(I).TotalPoints Then
                        L2.Pt2 = Areas(I).Points(1)
                    Else
                        L2.Pt2 = Areas(I).Points(J + 1)
                    End If
                    xk = L2.pt1.X : yk = L2.pt1.Y : xL = L2.Pt2.X : yl = L2.Pt2.Y
                    If FindIntersectionPoint(x1, y1, x2, y2, xk, yk, xL, yl, m, n, True) = True Then
                        If m > 0 AndAlso m < 1 Then
                            ' dL is the distance from the start of the line to the crossing point.
                            ' Example: tot = 10 and m = 0.3 give 3, which must exceed LengthTol
                            ' from both ends to count.
                            dL = m * tot

                            If dL > Dimensions.LengthTol AndAlso Math.Abs(tot - dL) > Dimensions.LengthTol Then
                                ' we do not consider any intersection if the intersection is closer than LengthTol 
                                Return True
                            End If
                        End If
                    End If
                Next J

            End If
        Next I
        Return False
    End Function

    ''' <summary>
    ''' True if line I-J exists in either direction; it uses a linear scan.
    ''' </summary>
    Private Function LineIJExists(I As Integer, J As Integer, NumberELines As Integer,
                                  ELineI() As Integer, ELineJ() As Integer) As Boolean
        For K As Integer = 1 To NumberELines
            If ELineI(K) = I AndAlso ELineJ(K) = J Then Return True
            If ELineI(K) = J AndAlso ELineJ(K) = I Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True if N appears in the column point list.
    ''' </summary>
    Private Function IsColumnPoint(N As Integer, NumberColumnPoints As Integer, ColumnPts() As Integer) As Boolean
        Dim I As Integer
        For I = 1 To NumberColumnPoints
            If N = ColumnPts(I) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Angle in degrees at (x1,y1) between the rays to (x2,y2) and (x3,y3), in the range 0..180.
    ''' The cross product gives the sign of the sine and the dot product the cosine, clamped to ±1
    ''' against rounding. An angle above 180 is folded back as 360 minus the angle. The result is 0
    ''' when either ray has zero length. Example: (0,0), (1,0), (0,1) gives 90.
    ''' </summary>
    Private Function d_angle(ByRef x1 As Double, ByRef y1 As Double,
                            ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double) As Double
        Dim X10, Y10, x12, y12, s1, s2, s3, cosphi, sinphi, phii As Double
        X10 = x2 - x1 : Y10 = y2 - y1
        s2 = Hypot(X10, Y10)
        y12 = x3 - x1 : x12 = y3 - y1
        s3 = Hypot(y12, x12)
        If s3 = 0 Or s2 = 0 Then
            d_angle = 0
        Else
            sinphi = ((x2 - x1) * (y3 - y1) - (x3 - x1) * (y2 - y1)) / s2 / s3
            cosphi = ((x2 - x1) * (x3 - x1) + (y3 - y1) * (y2 - y1)) / s2 / s3
            If cosphi > 1 Then cosphi = 1
            If cosphi < -1 Then cosphi = -1
            If sinphi >= 0 Then phii = Acos(cosphi) Else phii = 2 * Math.PI - Acos(cosphi)
            d_angle = phii * 180 / Math.PI
            If d_angle > 180 Then d_angle = 360 - d_angle
        End If

    End Function

    ''' <summary>
    ''' False when any two of the three angles are under 8 degrees. Example: angles 5, 6 and 169
    ''' fail, while 5, 20 and 155 pass.
    ''' </summary>
    Friend Function TriangleQualityGood(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double) _
                                                                                                              As Boolean

        Dim a1, a2, a3, angLimit As Double

        a1 = d_angle(x1, y1, x2, y2, x3, y3)
        a2 = d_angle(x2, y2, x3, y3, x1, y1)
        a3 = d_angle(x3, y3, x1, y1, x2, y2)

        angLimit = 8

        If a1 < angLimit AndAlso a2 < angLimit Then
            Return False
        ElseIf a2 < angLimit AndAlso a3 < angLimit Then
            Return False
        ElseIf a3 < angLimit AndAlso a1 < angLimit Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same test with a limit of 0. d_angle never returns a negative value, so every triangle
    ''' passes.
    ''' </summary>
    Friend Function TriangleQualityGoodNoLimit(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double) _
                                                                                                              As Boolean

        Dim a1, a2, a3, angLimit As Double

        a1 = d_angle(x1, y1, x2, y2, x3, y3)
        a2 = d_angle(x2, y2, x3, y3, x1, y1)
        a3 = d_angle(x3, y3, x1, y1, x2, y2)

        angLimit = 0

        If a1 < angLimit AndAlso a2 < angLimit Then
            Return False
        ElseIf a2 < angLimit AndAlso a3 < angLimit Then
            Return False
        ElseIf a3 < angLimit AndAlso a1 < angLimit Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Puts the fan of triangles around a node into adjacent order, so that neighbouring entries
    ''' share a side through the node. The fan angles in NodeAngle are kept aligned with it. Fans of
    ''' two or fewer triangles are left as they are and return False; so is a fan that does not form
    ''' one connected chain.
    ''' </summary>
    Private Function ReorderTriangle(NodeIndex As Integer, Triangle(,) As Integer,
                ByRef NodeTriangle() As udtIntegerIndex, ByRef NodeAngle() As udtDoubleIndex) As Boolean
        ' we need to reorder the part of the array NodeTriangle(NodeIndex).Value() 
        ' and NodeAngle(NodeIndex).value 
        ' and  so it become in continuous sequence
        ' and also they should be in order of anticlockwise rotation
        Dim orderOfTriangle() As Integer
        ReDim orderOfTriangle(NodeTriangle(NodeIndex).Total)
        Dim entered() As Boolean
        ReDim entered(NodeTriangle(NodeIndex).Total)
        If NodeTriangle(NodeIndex).Total <= 2 Then Return False

        Dim total As Integer = 0
        Dim I As Integer = NodeTriangle(NodeIndex).Total
        Dim J As Integer = 1

        ' first find continuous sequence
        Do While J <= I
200:
            ' Every path through the loop body leaves through label 240 or Return False, so the
            ' body runs once, with J = 1 as the starting triangle.
            total = 1 : orderOfTriangle(total) = J
            Dim CurrentIndex As Integer = NodeIndex ' in computing IndexTris angle below
            Dim IndexTris As Integer = NodeTriangle(NodeIndex).Value(J)
            entered(J) = True
            Dim A As Integer, B As Integer
            ' A and B are the triangle's other two points, taken in vertex order after the node.
            ' Both DumA and DumB are tested below, so the walk works whichever way a triangle's
            ' points are ordered.
            If CurrentIndex = Triangle(1, IndexTris) Then
                A = Triangle(2, IndexTris)
                B = Triangle(3, IndexTris)
            ElseIf CurrentIndex = Triangle(2, IndexTris) Then
                A = Triangle(3, IndexTris)
                B = Triangle(1, IndexTris)
            ElseIf CurrentIndex = Triangle(3, IndexTris) Then
                A = Triangle(1, IndexTris)
                B = Triangle(2, IndexTris)
            End If
            Dim found As Boolean

220:
            ' Forward walk: an unplaced triangle that shares the side node-A is appended, and A
            ' moves to its far point; the walk repeats while triangles are found.
            found = False
            For K As Integer = 1 To NodeTriangle(NodeIndex).Total
                If entered(K) = False Then
                    IndexTris = NodeTriangle(NodeIndex).Value(K)
                    Dim DumA As Integer, DumB As Integer
                    If CurrentIndex = Triangle(1, IndexTris) Then
                        DumA = Triangle(2, IndexTris)
                        DumB = Triangle(3, IndexTris)
                    ElseIf CurrentIndex = Triangle(2, IndexTris) Then
                        DumA = Triangle(3, IndexTris)
                        DumB = Triangle(1, IndexTris)
                    ElseIf CurrentIndex = Triangle(3, IndexTris) Then
                        DumA = Triangle(1, IndexTris)
                        DumB = Triangle(2, IndexTris)
                    End If
                    If DumA = A Then
                        total = total + 1
                        entered(K) = True
                        orderOfTriangle(total) = K
                        A = DumB
                        found = True
                        Exit For
                    ElseIf DumB = A Then
                        total = total + 1
                        entered(K) = True
                        orderOfTriangle(total) = K
                        A = DumA
                        found = True
                        Exit For
                    End If
                End If
            Next
            If total <> NodeTriangle(NodeIndex).Total AndAlso found <> False Then GoTo 220

            If total = NodeTriangle(NodeIndex).Total Then GoTo 240
            ' If the forward walk stops short, the partial order is reversed, so that the walk
            ' from B on the other side of the first triangle can append at the end. Example: order
            ' (1, 4) becomes (4, 1), and triangles sharing node-B then follow.
            Dim ordertemp() As Integer
            ReDim ordertemp(NodeTriangle(NodeIndex).Total)
            Dim II As Integer = 0
            For K As Integer = total To 1 Step -1
                II += 1 : ordertemp(II) = orderOfTriangle(K)
            Next
            For K As Integer = 1 To total
                orderOfTriangle(K) = ordertemp(K)
            Next
320:
            found = False
            For K As Integer = 1 To NodeTriangle(NodeIndex).Total
                If entered(K) = False Then
                    IndexTris = NodeTriangle(NodeIndex).Value(K)
                    Dim DumA As Integer, DumB As Integer
                    If CurrentIndex = Triangle(1, IndexTris) Then
                        DumA = Triangle(2, IndexTris)
                        DumB = Triangle(3, IndexTris)
                    ElseIf CurrentIndex = Triangle(2, IndexTris) Then
                        DumA = Triangle(3, IndexTris)
                        DumB = Triangle(1, IndexTris)
                    ElseIf CurrentIndex = Triangle(3, IndexTris) Then
                        DumA = Triangle(1, IndexTris)
                        DumB = Triangle(2, IndexTris)
                    End If
                    If DumA = B Then
                        total = total + 1
                        entered(K) = True
                        orderOfTriangle(total) = K
                        B = DumB
                        found = True
                        Exit For
                    ElseIf DumB = B Then
                        total = total + 1
                        entered(K) = True
                        orderOfTriangle(total) = K
                        B = DumA
                        found = True
                        Exit For
                    End If
                End If
            Next
            If total <> NodeTriangle(NodeIndex).Total AndAlso found <> False Then GoTo 320

            ' The order is still incomplete, so the fan is not one chain and both lists are left
            ' unchanged.
            If total = NodeTriangle(NodeIndex).Total Then GoTo 240
            ' we are here means that there is no common triangle found.
            ' it may be because the NodeTriangle is not well established
            Return False
        Loop
240: 'order Exiting
        ' Here we have successfully reordered the triangle continuous order
        Dim ANgle() As Double, tri() As Integer
        ' Both lists are rewritten in the order found, keeping NodeAngle aligned with
        ' NodeTriangle.
        ReDim ANgle(NodeTriangle(NodeIndex).Total), tri(NodeTriangle(NodeIndex).Total)
        For K As Integer = 1 To NodeTriangle(NodeIndex).Total
            ANgle(K) = NodeAngle(NodeIndex).Value(orderOfTriangle(K))
            tri(K) = NodeTriangle(NodeIndex).Value(orderOfTriangle(K))
        Next
        For K As Integer = 1 To NodeTriangle(NodeIndex).Total
            NodeAngle(NodeIndex).Value(K) = ANgle(K)
            NodeTriangle(NodeIndex).Value(K) = tri(K)
        Next
        Return True
    End Function

    ''' <summary>
    ''' True if I-J already exists, or crosses an existing line by the interior rule. Only lines
    ''' whose endpoints are not both past one side of the given box are tested.
    ''' </summary>
    Friend Function LineIntersecingOtherLines(I As Integer, J As Integer,
                PX() As Double, PY() As Double, IsAreaPoint() As Boolean, ByRef NumberELines As Integer, ByRef ELineI() As Integer,
                ByRef ElineJ() As Integer, LengthTolerance As Double, LineXMin As Double, LineXMax As Double,
                         LineYMin As Double, LineYMax As Double) As Boolean
        Dim xi As Double, yi As Double, xj As Double, yj As Double, xk As Double, yk As Double, xL As Double, yL As Double
        Dim check As Boolean = False
        Dim LocI, LocL As Integer

        xi = PX(I)
        yi = PY(I)
        xj = PX(J)
        yj = PY(J)

        '==========================================
        ' check the lines I to J does not intersect 
        ' any other lines
        '==========================================
        check = False
        For K As Integer = 1 To NumberELines
            If (I = ELineI(K) And J = ElineJ(K)) Or (I = ElineJ(K) And J = ELineI(K)) Then
                check = True
                Exit For
            End If
            LocI = ELineI(K)
            LocL = ElineJ(K)
            xk = PX(LocI)
            yk = PY(LocI)
            xL = PX(LocL)
            yL = PY(LocL)

            'this check is to see whether the line k-l inside the limit
            If LineIsWithinLimits(xk, yk, xL, yL, LineXMin, LineXMax, LineYMin, LineYMax) = False Then GoTo nextK
            Dim m, n As Double
            If FindIntersectionPoint(xi, yi, xj, yj, xk, yk, xL, yL, m, n, True) = True Then
                Dim XM As Double, YM As Double
                XM = xi + (xj - xi) * m
                YM = yi + (yj - yi) * m
                If Math.Sqrt(Math.Pow(xi - XM, 2) + Math.Pow(yi - YM, 2)) > LengthTolerance AndAlso
                    Math.Sqrt(Math.Pow(xj - XM, 2) + Math.Pow(yj - YM, 2)) > LengthTolerance AndAlso
                               Math.Sqrt(Math.Pow(xk - XM, 2) + Math.Pow(yk - YM, 2)) > LengthTolerance AndAlso
                        Math.Sqrt(Math.Pow(xL - XM, 2) + Math.Pow(yL - YM, 2)) > LengthTolerance AndAlso
                         ((m > 0 And m < 1) Or (n > 0 And n < 1)) Then
                    check = True
                    Exit For
                End If
            End If
nextK:
        Next K
        Return check
    End Function

    Private Function FindSeriesOfCommonEdgesInTwoAreas(I As Integer, J As Integer, answer() As udtSpArea,
                    NumberColumnPoints As Integer, ColumnPts() As Integer,
                    NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                    ByRef TotSeries As Integer, ByRef series() As UdtIntegerIndex) As Boolean
        ' Purpose of this routine
        ' Identify the common edges between two areas and group them into series
        ' series must have the consectutive edges
        TotSeries = 0
        ReDim series(0)

        Dim StartIndex As Integer = 0
        For K As Integer = 1 To answer(I).TotalPoints
            Dim n1, n2 As Integer
            n1 = answer(I).Points(K).n
            n2 = K + 1
            If n2 > answer(I).TotalPoints Then n2 = 1
            n2 = answer(I).Points(n2).n
            If answer(J).FindEdgeIJ(n1, n2) = 0 Then
                ' Did not match =>On edge of I area but not on J area
                StartIndex = K
                Exit For
            End If
        Next
        If StartIndex = 0 Then Return False

        Dim NewSeriesID As Integer
        NewSeriesID = StartIndex
        ' we need to come out of this after doing loop answer(i).totalpoints number of times
        Dim tot As Integer = 0
        TotSeries += 1
        ReDim Preserve series(TotSeries)
        ' One series is considered in order
        Do
            Dim np1 As Integer = NewSeriesID + 1
            If np1 > answer(I).TotalPoints Then np1 = 1
            Dim n11, n12 As Integer
            n11 = answer(I).Points(NewSeriesID).n
            n12 = answer(I).Points(np1).n
            If answer(J).FindEdgeIJ(n11, n12) > 0 Then
                ' Here we found the common edge add it to the series
                With series(TotSeries)
                    .Total += 1
                    ReDim Preserve .Value(.Total)
                    .Value(.Total) = NewSeriesID
                End With
            Else
                ' A side that J lacks closes the current series; a new series slot is opened only
                ' if the current one already holds sides.
                If series(TotSeries).Total <> 0 Then
                    TotSeries += 1
                    ReDim Preserve series(TotSeries)
                End If
            End If

            tot = tot + 1
            ' Stops after exactly TotalPoints sides, which is one full turn around I.
            If tot = answer(I).TotalPoints Then Exit Do
            NewSeriesID = np1
        Loop

        ' The last slot may have been opened without receiving a side, so it is dropped.
        If series(TotSeries).Total = 0 Then
            TotSeries -= 1
            ReDim Preserve series(TotSeries)
        End If
        If TotSeries = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Rejects triangle ii, jj, kk when another point joined to both ends of one of its sides lies
    ''' close to that side. Closeness is tested by PointCloseToLine with RunMaxMeshSize/10, and only
    ''' for points inside the box given by the caller. The three loops test sides ii-kk, jj-kk and
    ''' ii-jj in turn.
    ''' </summary>
    Friend Function CheckIfTriangleIsAdequate(ii As Integer, jj As Integer, kk As Integer, NumberELines As Integer, ELineI() As Integer,
                    ELineJ() As Integer, Px() As Double, Py() As Double, LineXMin As Double, LineXmax As Double,
                              LineYMin As Double, LineYmax As Double) As Boolean
        ' Purpose of this routine
        ' This is the final check using ELine whether the triangle ii jj kk is good
        Dim Xii As Double, Yii As Double, Xjj As Double, Yjj As Double, Xkk As Double, Ykk As Double, Xll As Double, Yll As Double
        Xii = Px(ii) : Yii = Py(ii)
        Xjj = Px(jj) : Yjj = Py(jj)
        Xkk = Px(kk) : Ykk = Py(kk)

        Dim Limit As Double = RunMaxMeshSize / 10
        ' check the point ii the other two lines
        Dim p1, p2 As Integer
        For I = 1 To NumberELines
            If ELineI(I) = ii OrElse ELineJ(I) = ii Then
                ' p1 is the far end of a line at ii; ends belonging to the triangle itself are
                ' skipped.
                p1 = ELineI(I) + ELineJ(I) - ii ' this is the other end 

                If p1 = jj OrElse p1 = kk Then Continue For
                ' start secont loop
                For J As Integer = 1 To NumberELines
                    If ELineI(J) = p1 OrElse ELineJ(J) = p1 Then
                        p2 = ELineI(J) + ELineJ(J) - p1
                        ' A second line from p1 back to kk means ii, p1 and kk form a neighbouring
                        ' triangle. p1 close to side ii-kk would make that triangle thin.
                        If J <> I AndAlso p2 = kk Then ' this is triangle
                            Xll = Px(p1)
                            Yll = Py(p1)
                            If PointIsWithinLimits(Xll, Yll, LineXMin, LineXmax, LineYMin, LineYmax) = True AndAlso
                               PointCloseToLine(Xii, Yii, Xkk, Ykk, Xll, Yll, Limit) = True Then
                                Return False
                            End If
                        End If
                    End If
                Next
            End If
        Next

        ' check the jj point in the other lines
        '
        For I = 1 To NumberELines
            If ELineI(I) = jj OrElse ELineJ(I) = jj Then
                p1 = ELineI(I) + ELineJ(I) - jj ' this is the other end 
                If p1 = ii OrElse p1 = kk Then Continue For
                ' start secont loop
                For J As Integer = 1 To NumberELines
                    If ELineI(J) = p1 OrElse ELineJ(J) = p1 Then
                        p2 = ELineI(J) + ELineJ(J) - p1
                        If J <> I AndAlso p2 = kk Then ' this is triangle
                            Xll = Px(p1)
                            Yll = Py(p1)
                            If PointIsWithinLimits(Xll, Yll, LineXMin, LineXmax, LineYMin, LineYmax) = True AndAlso
                               PointCloseToLine(Xjj, Yjj, Xkk, Ykk, Xll, Yll, Limit) = True Then
                                Return False
                            End If
                        End If
                    End If
                Next
            End If
        Next

        ' check the kk point in the other lines
        '
        For I = 1 To NumberELines
            If ELineI(I) = ii OrElse ELineJ(I) = ii Then
                p1 = ELineI(I) + ELineJ(I) - ii ' this is the other end 
                If p1 = kk OrElse p1 = jj Then Continue For
                ' start secont loop
                For J As Integer = 1 To NumberELines
                    If ELineI(J) = p1 OrElse ELineJ(J) = p1 Then
                        p2 = ELineI(J) + ELineJ(J) - p1
                        If J <> I AndAlso p2 = jj Then ' this is triangle
                            Xll = Px(p1)
                            Yll = Py(p1)
                            If PointIsWithinLimits(Xll, Yll, LineXMin, LineXmax, LineYMin, LineYmax) = True AndAlso
                               PointCloseToLine(Xii, Yii, Xjj, Yjj, Xll, Yll, Limit) = True Then
                                Return False
                            End If
                        End If
                    End If
                Next
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Removes triangles on the outer boundary whose two angles at the open side are both under 3
    ''' degrees, which leaves a third angle above 174. Links from neighbours to a removed triangle
    ''' are cleared, which can expose new open sides, so the scan repeats while any link was
    ''' cleared.
    ''' </summary>
    Private Function RemoveTriangleSharpEdgeAtBoundary(NumberTriangles As Integer, ByRef TriangleAng(,) As Double,
                                           ByRef OpTriangle(,) As Integer, ByRef triangleUsed() As Boolean) As Boolean
        ' Purpose
        ' this routine will remove the sharp traingle at the area boundary edges 
        Dim LoopMaxDone As Boolean = False
        Do
            LoopMaxDone = False
            For I As Integer = 1 To NumberTriangles
                If triangleUsed(I) = False Then
                    For K As Integer = 1 To 3
                        If OpTriangle(K, I) = 0 Then ' this edge is on the boundary edge
                            ' check the the angle opposit to this edge is sharp
                            Dim Ia, Ib As Double
                            ' The open side is opposite vertex K, so its end angles are the other
                            ' two. Example: K = 3 means side 1-2, with angles 1 and 2.
                            If K = 3 Then
                                Ia = TriangleAng(1, I)
                                Ib = TriangleAng(2, I)
                            ElseIf K = 1 Then
                                Ia = TriangleAng(2, I)
                                Ib = TriangleAng(3, I)
                            Else
                                Ia = TriangleAng(3, I)
                                Ib = TriangleAng(1, I)
                            End If
                            If Ia < 3 AndAlso Ib < 3 Then
                                ' this needs to removed
                                triangleUsed(I) = True
                                For J = 1 To NumberTriangles
                                    If triangleUsed(J) = False Then
                                        For L = 1 To 3
                                            If OpTriangle(L, J) = I Then
                                                OpTriangle(L, J) = 0
                                                LoopMaxDone = True
                                                triangleUsed(I) = True
                                            End If
                                        Next
                                    End If
                                Next

                                Exit For
                            End If
                        End If
                    Next K
                End If
            Next
        Loop While LoopMaxDone = True
        Return True
    End Function

    Private Function TwoAreasCommonEdgeSeriesMerging(I As Integer, J As Integer, ByRef Answer() As udtSpArea,
                    NumberColumnPoints As Integer, ColumnPts() As Integer,
                    NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                    ByRef TotSeries As Integer, ByRef series() As UdtIntegerIndex, angtol As Double) As Boolean
        ' Purpose
        ' This function tries to merge the areas I and J to make areas very nice 
        If TotSeries = 0 Then Return False
        If TotSeries > 1 Then Return False
        If series(1).Total < 1 Then Return False
        ' Areas that meet at a point away from the shared run are not merged.
        If TwoAreaTouchingOneNode(Answer(I), Answer(J)) = True Then Return False
        ' Here the areas connected through more than one node or edge
        ' We do not want to remove common edges that are column.
        ' If there is column point then we will skip this merging

        ' check to ensure angle at the edge of the outer area are not near 180

        Dim angI() As Double, angJ() As Double
        angI = Answer(I).InnerAngles(True)
        angJ = Answer(J).InnerAngles(True)
        '==================================================================
        ' Need to see the intermediate points not a column point
        For K As Integer = 1 To series(1).Total
            ' The start point of each shared side must not be a column point.
            If IsColumnPoint(Answer(I).Points(series(1).Value(K)).n, NumberColumnPoints, ColumnPts) = True Then
                Return False
            End If
        Next K

        ' Need to check if the edge on the outer area containing and beam line
        For K As Integer = 1 To series(1).Total
            Dim p As Integer = series(1).Value(K) ' this is point 
            Dim q As Integer = p + 1 ' this is next point
            If q > Answer(I).TotalPoints Then q = 1
            p = Answer(I).Points(p).n
            q = Answer(I).Points(q).n
            If IsBeamLine(NumberBeams, BeamI, BeamJ, p, q) Then Return False
        Next K
        '==================================================================

        ' Now we need to check at the the two edge of the series the angle at the poin is not close 180
        Dim check As Boolean = False
        For K As Integer = 1 To Answer(I).TotalPoints
            Dim p1 As Integer = K
            Dim p2 As Integer = K + 1
            If p2 > Answer(I).TotalPoints Then p2 = 1
            Dim n1 As Integer = Answer(I).Points(p1).n
            Dim n2 As Integer = Answer(I).Points(p2).n
            For L As Integer = 1 To series(1).Total
                Dim p3 As Integer = series(1).Value(L)
                Dim p4 As Integer = p3 + 1
                If p4 > Answer(I).TotalPoints Then p4 = 1
                Dim n3 As Integer = Answer(I).Points(p3).n
                Dim n4 As Integer = Answer(I).Points(p4).n
                If (n1 = n3 AndAlso n2 = n4) OrElse (n1 = n4 AndAlso n2 = n3) Then
                    ' we have our line n-1 to n2
                    If (Math.Abs(angI(p1) - 90) < 2.0#) OrElse (Math.Abs(angI(p2) - 90) < 2.0#) Then
                        check = True
                        Exit For
                    ElseIf (Math.Abs(angI(p1) - 180) < 2.0#) OrElse (Math.Abs(angI(p2) - 180) < 2.0#) Then
                        check = True
                        Exit For
                    End If
                End If
            Next
        Next
        If check = True Then Return False
        ' Now we need to check at the the two edge of the series the angle at the poin is not close 180
        check = False
        For K As Integer = 1 To Answer(J).TotalPoints
            Dim p1 As Integer = K
            Dim p2 As Integer = K + 1
            If p2 > Answer(J).TotalPoints Then p2 = 1
            Dim n1 As Integer = Answer(J).Points(p1).n
            Dim n2 As Integer = Answer(J).Points(p2).n
            For L As Integer = 1 To series(1).Total
                Dim p3 As Integer = series(1).Value(L)
                Dim p4 As Integer = p3 + 1
                If p4 > Answer(I).TotalPoints Then p4 = 1
                Dim n3 As Integer = Answer(I).Points(p3).n
                Dim n4 As Integer = Answer(I).Points(p4).n
                If (n1 = n3 AndAlso n2 = n4) OrElse (n1 = n4 AndAlso n2 = n3) Then
                    ' we have our line n-1 to n2
                    If ((n1 = n3 AndAlso n2 = n4) OrElse (n1 = n4 AndAlso n2 = n3)) Then
                        If (Math.Abs(angJ(p1) - 90) < 2.0#) OrElse (Math.Abs(angJ(p2) - 90) < 2.0#) Then
                            check = True
                            Exit For
                        ElseIf (Math.Abs(angJ(p1) - 180) < 2.0#) OrElse (Math.Abs(angJ(p2) - 180) < 2.0#) Then
                            check = True
                            Exit For
                        End If
                    End If
                End If
            Next
        Next
        If check = True Then Return False

        Dim pp1 As Integer, pptemp As Integer
        Dim pp2 As Integer
        ' pleft is I's point where the run starts, and pright is I's point just after the run
        ' ends.
        pp1 = series(1).Value(1)
        pp2 = series(1).Value(series(1).Total)
        Dim PP As Integer = 0
        pp2 = pp2 + 1 : If pp2 > Answer(I).TotalPoints Then pp2 = 1

        Dim pleft, pright As Integer
        pleft = Answer(I).Points(pp1).n ' left point in the answer(I)
        pright = Answer(I).Points(pp2).n ' right point in the answer(I)
        Answer(I).ListOfPointNumber()
        Answer(J).ListOfPointNumber()
        ' now see the points
        Dim tt2 As Integer = 0 ' left point in the answer(J)

        For kk As Integer = 1 To Answer(J).TotalPoints
            If Answer(J).Points(kk).n = pleft Then
                tt2 = kk
                Exit For
            End If
        Next
        If tt2 = 0 Then Return False ' No merging
        Dim Pnew As New udtSpArea
        Dim nnTot As Integer
        Pnew.Initialize()
        Pnew.TotalPoints = 0
        Pnew.alive = True
        Dim pt2 As Integer = pp2
        Dim nn2 As Integer
        nn2 = 0
        PP = pt2 : nnTot = 0
        Do
            nnTot = nnTot + 1
            PP += 1 : If PP > Answer(I).TotalPoints Then PP = 1
        Loop Until Answer(I).Points(PP).n = pleft
        PP = tt2
        Do
            nnTot = nnTot + 1
            PP += 1 : If PP > Answer(J).TotalPoints Then PP = 1
        Loop Until Answer(J).Points(PP).n = pright
        Pnew.TotalPoints = nnTot
        ReDim Pnew.Points(Pnew.TotalPoints)
        nnTot = 0
        PP = pt2 : nn2 = 0
        Do
            nnTot = nnTot + 1
            PP += 1 : If PP > Answer(I).TotalPoints Then PP = 1
            nn2 = Answer(I).Points(PP).n
            Pnew.Points(nnTot) = Answer(I).Points(PP).Clone
        Loop Until nn2 = pleft
        PP = tt2
        Dim nn3 As Integer
        Do
            nnTot = nnTot + 1
            PP += 1 : If PP > Answer(J).TotalPoints Then PP = 1
            nn3 = Answer(J).Points(PP).n
            Pnew.Points(nnTot) = Answer(J).Points(PP).Clone
        Loop Until nn3 = pright
        Dim areaI, areaJ As Double
        areaI = Answer(I).CalculateAreaXY(False)
        areaJ = Answer(J).CalculateAreaXY(False)
        If System.Math.Abs(Pnew.CalculateAreaXY(False) - areaI - areaJ) < Dimensions.LengthTol ^ 2 Then
            Answer(I) = Pnew.Clone
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True when the two areas share some point at which neither of I's neighbour points matches
    ''' either of J's neighbour points, that is, a shared point not beside a shared side. Two
    ''' squares meeting only at a corner give True. Two squares sharing one full side, and nothing
    ''' else, give False.
    ''' </summary>
    Private Function TwoAreaTouchingOneNode(AreaI As udtSpArea, AreaJ As udtSpArea) As Boolean
        ' purpose of this function is to check the two areas are touching at one node only
        ' It also check any shared edge first

        For I1 As Integer = 1 To AreaI.TotalPoints
            Dim ii As Integer = I1, ip As Integer = I1 + 1
            Dim im As Integer = I1 - 1
            If im < 1 Then im = AreaI.TotalPoints
            If ip > AreaI.TotalPoints Then ip = 1
            Dim ni As Integer = AreaI.Points(ii).n
            Dim np As Integer = AreaI.Points(ip).n
            Dim nm As Integer = AreaI.Points(im).n

            For J1 As Integer = 1 To AreaJ.TotalPoints
                Dim jj As Integer = J1, jp As Integer = J1 + 1
                Dim jm As Integer = J1 - 1
                If jm < 1 Then jm = AreaJ.TotalPoints
                If jp > AreaJ.TotalPoints Then jp = 1
                Dim Nj As Integer = AreaJ.Points(jj).n
                Dim Np1 As Integer = AreaJ.Points(jp).n
                Dim NM1 As Integer = AreaJ.Points(jm).n
                If ni = Nj AndAlso np <> Np1 AndAlso np <> NM1 AndAlso nm <> Np1 AndAlso nm <> NM1 Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Drops boundary triangles whose two angles at an open side are both under 10 degrees. After
    ''' each removal, links to the removed triangle are cleared and the scan starts again; it stops
    ''' when a full scan removes nothing.
    ''' </summary>
    Private Function RemoveSharpTriangleAtEdge(NumberTriangles As Integer, ByRef triangleUsed() As Boolean,
                                               triangle(,) As Integer, triangleAng(,) As Double,
                                           Optriangle(,) As Integer) As Boolean
        Dim found As Boolean = False
        Dim const10 As Double = 10
        Do
            found = False
            For I As Integer = 1 To NumberTriangles
                If triangleUsed(I) = False Then
                    For J = 1 To 3
                        ' Edge J is opposite vertex J, so the angles tested are the other two; an
                        ' OpTriangle of 0 marks the side as open.
                        If Optriangle(J, I) = 0 Then
                            Select Case J
                                Case 1
                                    If triangleAng(2, I) < const10 AndAlso triangleAng(3, I) < const10 Then
                                        found = True
                                        triangleUsed(I) = True
                                        GoTo NextI
                                    End If
                                Case 2
                                    If triangleAng(3, I) < const10 AndAlso triangleAng(1, I) < const10 Then
                                        found = True
                                        triangleUsed(I) = True
                                        GoTo NextI
                                    End If
                                Case 3
                                    If triangleAng(1, I) < const10 AndAlso (triangleAng(2, I) < const10) Then
                                        found = True
                                        triangleUsed(I) = True
                                        GoTo NextI
                                    End If
                            End Select
                        End If
                    Next
NextI:
                    If found = True Then
                        ' we found so remove the triangle may radomize the other adjacent triangles
                        For J = 1 To NumberTriangles

                            If I <> J Then
                                For K = 1 To 3
                                    If Optriangle(K, J) = I Then Optriangle(K, J) = 0
                                Next
                            End If
                        Next
                        Exit For
                    End If
                End If
            Next

        Loop Until found = False
        Return False
    End Function

    ''' <summary>
    ''' Merges Area2 into Area1 across one shared side whose end angles differ from 90 and 180 by
    ''' more than AngTol in both areas, and which is not a beam. Area1 is replaced by the merged
    ''' outline; Area2 is left untouched for the caller to retire. False when no side qualifies.
    ''' </summary>
    Friend Function MergeTwoAreasByRemovingCommonEdge(ByRef Area1 As udtSpArea,
                                    ByRef Area2 As udtSpArea, AngTol As Double,
                    NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer) As Boolean
        ' this function will try to merge two areas
        ' so it will try to 
        ' find the common edge
        ' make sure the angle at the edge nodes is not 90 or 180 after merge
        ' beam connection should also be considered

        Dim Inner1() As Double, inner2() As Double
        Inner1 = Area1.InnerAngles(False)
        inner2 = Area2.InnerAngles(False)
        ' Main portion of this code
        For I As Integer = 1 To Area1.TotalPoints
            Dim P1 As Integer = I, P2 As Integer = I + 1
            If P2 > Area1.TotalPoints Then P2 = 1
            Dim N1 As Integer = Area1.Points(P1).n, n2 As Integer = Area1.Points(P2).n
            If (System.Math.Abs(Inner1(P1) * 180 / Math.PI - 90) > AngTol) AndAlso
               (Math.Abs(Inner1(P2) * 180 / Math.PI - 90) > AngTol) AndAlso
               (Math.Abs(Inner1(P1) * 180 / Math.PI - 180) > AngTol) AndAlso
               (Math.Abs(Inner1(P2) * 180 / Math.PI - 180) > AngTol) Then
                For J As Integer = 1 To Area2.TotalPoints
                    ' if any small traingle formed then we should not merge
                    Dim M1 As Integer = J, M2 As Integer = J + 1
                    If M2 > Area2.TotalPoints Then M2 = 1
                    Dim m3 As Integer = Area2.Points(M1).n, m4 As Integer = Area2.Points(M2).n
                    If (Math.Abs(inner2(M1) * 180 / Math.PI - 90) > AngTol) AndAlso
                       (Math.Abs(inner2(M2) * 180 / Math.PI - 90) > AngTol) AndAlso
                       (Math.Abs(inner2(M1) * 180 / Math.PI - 180) > AngTol) AndAlso
                       (Math.Abs(inner2(M2) * 180 / Math.PI - 180) > AngTol) Then
                        ' this is to see whether any small triangle or 90deg or 180 deg angle is there
                        If IsBeamLine(NumberBeams, BeamI, BeamJ, N1, n2) Then GoTo Skip
                        ' Here we see if Any common point
                        If (N1 <> m3 OrElse n2 <> m4) AndAlso (N1 <> m4 OrElse n2 <> m3) Then GoTo Skip
                        ' Now need to get the coorect common edge
                        Dim I5 As Integer, I6 As Integer, i7 As Integer, i8 As Integer
                        ' Splice. Example: Area1 = [a,b,c] and Area2 = [c,b,e,f] share b-c, with
                        ' P1 = 2, M1 = 1 and M2 = 2. This gives I5 = 2, I6 = 2 and i7 = 1. The
                        ' copy takes a, b from Area1, then e, f and c from Area2, then nothing
                        ' more from Area1. The result is [a,b,e,f,c].
                        If P1 < P2 Then
                            I5 = P1 : i8 = P2
                            If N1 = m3 Then I6 = M1 : i7 = M2 Else i7 = M1 : I6 = M2
                        Else
                            I5 = P2 : i8 = P1
                            If n2 = m3 Then I6 = M1 : i7 = M2 Else i7 = M1 : I6 = M2
                        End If
                        ' When the shared side wraps from Area1's last point to its first, no
                        ' leading points of Area1 are copied (I5 = 0).
                        If P1 = Area1.TotalPoints Then
                            I5 = 0 : I6 = M2 : i7 = M1 : i8 = P2
                        End If
                        Dim PP As Integer = 0
                        Dim NewArea(Area1.TotalPoints + Area2.TotalPoints) As udtSpPoint
                        For L1 = 1 To I5
                            PP += 1
                            NewArea(PP) = Area1.Points(L1).Clone
                        Next
                        For L1 = I6 + 1 To Area2.TotalPoints
                            PP += 1
                            NewArea(PP) = Area2.Points(L1).Clone
                        Next
                        If I6 > i7 Then
                            For L1 = 1 To i7
                                PP += 1
                                NewArea(PP) = Area2.Points(L1).Clone
                            Next L1
                        Else
                            For L1 As Integer = Area2.TotalPoints - 1 To i7 Step -1
                                PP += 1
                                NewArea(PP) = Area2.Points(L1).Clone
                            Next
                        End If
                        For L1 As Integer = i8 + 1 To Area1.TotalPoints
                            PP += 1
                            NewArea(PP) = Area1.Points(L1).Clone
                        Next

                        ' re-establish
                        Area1.TotalPoints = PP
                        ReDim Area1.Points(PP)
                        For L1 = 1 To PP
                            Area1.Points(L1) = NewArea(L1).Clone
                        Next
                        Return True
                    End If
Skip:
                Next J
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Absorbs triangle I1 into an area through one chosen side: EdgeNumber 1 is points 1-2, 2 is
    ''' points 2-3 and 3 is points 3-1. The area side must match that triangle side, must not be a
    ''' beam, and its end angles must differ from 90 by more than 5 degrees. The triangle's third
    ''' point is inserted between the side's ends. The result is the triangle's used flag.
    ''' </summary>
    Private Function MergeTriangleEdgeWithOtherArea(I1 As Integer, EdgeNumber As Integer, NumberTriangles As Integer,
                   Triangle(,) As Integer, ByRef Triangleused() As Boolean, TriangleAng(,) As Double,
                   NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                   ByRef totAns As Integer, ByRef Answer() As udtSpArea, Px() As Double, Py() As Double,
                    Check90AngleForTriangle As Boolean,
                    NumberColumnPoints As Integer, ColumnPts() As Integer) As Boolean
        Dim Angtol As Double = 5
        Dim Edge1, Edge2 As Integer
        For I = I1 To I1
            If Triangleused(I) = False Then
                Dim i5 As Integer = Triangle(1, I)
                Dim pt5 As Integer = Triangle(2, I)
                Dim pt6 As Integer = Triangle(3, I)
                For J = 1 To totAns
                    Dim ang() As Double
                    ang = Answer(J).InnerAngles(True)
                    For K = 1 To Answer(J).TotalPoints
                        Dim L As Integer = K + 1
                        If L > Answer(J).TotalPoints Then L = 1
                        If System.Math.Abs(ang(K) - 90) <= Angtol OrElse System.Math.Abs(ang(L) - 90) <= Angtol Then
                            Continue For
                        Else
                            ' Here we have small angle
                            Dim i6 As Integer = Answer(J).Points(K).n
                            Dim ptp As Integer
                            If K = Answer(J).TotalPoints Then
                                ptp = Answer(J).Points(1).n
                            Else
                                ptp = Answer(J).Points(K + 1).n
                            End If
                            If IsBeamLine(NumberBeams, BeamI, BeamJ, i6, ptp) Then Continue For
                            ' Now Check the common point
                            Dim pt7 As Integer
                            Select Case EdgeNumber
                                Case 1
                                    Edge1 = i5
                                    Edge2 = pt5
                                Case 2
                                    Edge1 = pt5
                                    Edge2 = pt6
                                Case 3
                                    Edge1 = pt6
                                    Edge2 = i5
                            End Select
                            ' Both ends of the area side must be the chosen triangle side's ends.
                            If (i6 <> Edge1 AndAlso i6 <> Edge2) Then Continue For
                            If ptp <> Edge1 AndAlso ptp <> Edge2 Then Continue For
                            pt7 = i5 + pt5 + pt6 - i6 - ptp
                            Dim check As Boolean = False
                            If Check90AngleForTriangle = True Then
                                check = True
                                Dim ang1 As Double, ang2 As Double
                                Select Case pt7
                                    Case i5
                                        ang1 = TriangleAng(2, J)
                                        ang2 = TriangleAng(3, J)
                                    Case pt5
                                        ang1 = TriangleAng(3, J)
                                        ang2 = TriangleAng(1, J)
                                    Case pt6
                                        ang1 = TriangleAng(1, J)
                                        ang2 = TriangleAng(2, J)
                                    Case Else
                                        check = False
                                End Select
                                If check = True Then
                                    If (System.Math.Abs(ang1 - 90) > Angtol) AndAlso (Math.Abs(ang2 - 90) > Angtol) Then
                                        check = True
                                    Else
                                        check = False
                                    End If
                                End If
                            Else
                                check = True
                            End If

                            If check = True Then
                                Dim found As Boolean = False
                                For FF = 1 To Answer(J).TotalPoints
                                    If Answer(J).Points(FF).n = pt7 Then
                                        found = True
                                        Exit For
                                    End If
                                Next
                                If found Then
                                    If Answer(J).FindEdgeIJ(pt7, i6) > 0 Then
                                        If IsBeamLine(NumberBeams, BeamI, BeamJ, i6, pt7) = True Then
                                            check = False
                                        End If
                                    ElseIf Answer(J).FindEdgeIJ(pt7, ptp) > 0 Then
                                        If IsBeamLine(NumberBeams, BeamI, BeamJ, pt7, ptp) = True Then
                                            check = False
                                        End If
                                    End If
                                End If
                            End If
                            If check = True Then

                                ' The triangle's third point is inserted after position K, and the
                                ' triangle is marked used.
                                Dim PrevArea As udtSpArea = Answer(J).Clone()
                                Dim PrevAngle As Double = Answer(J).AngleQuality(ang, False)
                                With Answer(J)
                                    .TotalPoints += 1
                                    ReDim Preserve .Points(.TotalPoints)
                                    For II = .TotalPoints - 1 To K + 1 Step -1
                                        .Points(II + 1) = .Points(II).Clone
                                    Next
                                    .Points(K + 1).n = pt7
                                    .Points(K + 1).X = Px(pt7)
                                    .Points(K + 1).Y = Py(pt7)
                                End With
                                Dim tAng(), alpha As Double

                                tAng = Answer(J).InnerAngles(True)
                                alpha = Answer(J).AngleQuality(tAng, False)


                                Triangleused(I) = True
                                Exit For
                            End If
                        End If
                    Next
                    If Triangleused(I) = True Then Exit For
                Next
            End If
        Next
        Return Triangleused(I1)
    End Function
    ''' <summary>
    ''' For each live area that FindCorners reports as having three corners, tries each corner in
    ''' turn with the side joining the next two corners. Another live area must have that side, with
    ''' inner angles under 180 degrees at both ends. MergeTwoAreasByRemovingCommonEdge then folds
    ''' that area into this one and retires it. At most one merge is done per area.
    ''' </summary>
    Private Function MergeTrianglesTypeAreasToMakeGoodRectangles(ByRef totAns As Integer, Answer() As udtSpArea,
                                                                 AngTol As Double,
                                            NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer) As Boolean
        For I = 1 To totAns
            If Answer(I).alive = True Then
                Dim ang() As Double
                Dim NumberCorners As Integer = 0
                ang = Answer(I).InnerAngles(False)
                Dim cor() As Integer
                cor = Answer(I).FindCorners(ang, NumberCorners, False)
                If NumberCorners <> 3 Then Continue For
                Dim A2 As Integer = 0, a3 As Integer = 0
                For K As Integer = 1 To 3
                    Dim P1 As Integer = cor(K)
                    Dim P2 As Integer = K + 1
                    If P2 > 3 Then P2 = 1
                    A2 = cor(P2)
                    P2 = P2 + 1
                    If P2 > 3 Then P2 = 1
                    a3 = cor(P2)
                    Dim check As Boolean = False
                    If P1 > 0 AndAlso a3 > 0 AndAlso A2 > 0 Then
                        For J = 1 To totAns
                            If J <> I AndAlso Answer(J).alive = True Then
                                Dim Edge As Integer
                                ' FindEdgeIJ finds the side only when the two corner points are
                                ' adjacent in J; a positive result is the side's start position.
                                Edge = Answer(J).FindEdgeIJ(Answer(I).Points(A2).n, Answer(I).Points(a3).n)
                                If Edge > 0 Then
                                    Dim anj() As Double
                                    anj = Answer(J).InnerAngles(False)
                                    Dim Edge1 As Integer = Edge + 1
                                    If Edge1 > Answer(J).TotalPoints Then Edge1 = 1
                                    ' We can merge the triangle only if the inner angle of 
                                    'another area is less than 180 at both common edges' end
                                    If anj(Edge) * 180 / Math.PI < 180 AndAlso anj(Edge1) * 180 / Math.PI < 180 AndAlso
                                       MergeTwoAreasByRemovingCommonEdge(Answer(I), Answer(J),
                                    AngTol, NumberBeams, BeamI, BeamJ) = True Then
                                        Answer(J).alive = False
                                        check = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                    If check = True Then Exit For
                Next
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Handles available triangles that are small or thin: side 1-2 shorter than RunMaxMeshSize/5,
    ''' or point 3 closer than that to side 1-2. Each such triangle tries a merge through edge 1,
    ''' then 2, then 3. Each edge first tries a neighbouring triangle, then an area, and is tried
    ''' only if the matching side is not a beam. Edge 1 is tried only for the thin case.
    ''' </summary>
    Private Function MergeSharpAndSmallTriangles(NumberTriangles As Integer, ByRef triangleUsed() As Boolean,
                                              triangle(,) As Integer, triangleAng(,) As Double,
                                                 optriangle(,) As Integer, PX() As Double, PY() As Double,
                                                 NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                                             ByRef totAns As Integer, ByRef Answer() As udtSpArea,
                                             NumberColumnPoints As Integer, ColumnPts() As Integer) As Boolean
        ' Purpose
        ' this routine will remove the sharp traingle at the area boundary edges 
        Dim found As Boolean = False
        ' we will do this portion of the code only if the sharp trangle can be merged with other area or surrounded by two or more areas
        Dim Limit As Double = RunMaxMeshSize / 5
        ' Need to remove triangles with long skinny triangles
        ' trianglequality routine may not remove these long skinny triangles
        Dim CutLimit As Double = 360
        Do
            found = False
            For I As Integer = 1 To NumberTriangles
                If triangleUsed(I) = False Then
                    Dim n1 As Integer = triangle(1, I)
                    Dim n2 As Integer = triangle(2, I)
                    Dim n3 As Integer = triangle(3, I)
                    Dim Pt1x As Double = PX(n1), Pt2x As Double = PX(n2), Pt3x As Double = PX(n3)
                    Dim Pt1y As Double = PY(n1), Pt2y As Double = PY(n2), Pt3y As Double = PY(n3)
                    Dim length12 As Double = Math.Sqrt(Math.Pow(Pt2x - Pt1x, 2) + Math.Pow(Pt2y - Pt1y, 2))
                    Dim dist3to12 As Double = DistanceBetweenLineAndPoint(Pt1x, Pt1y, Pt2x, Pt2y, Pt3x, Pt3y)
                    ' Example: with RunMaxMeshSize 1 the limit is 0.2, so a triangle whose point 3
                    ' lies 0.1 from side 1-2 qualifies.
                    If length12 < Limit OrElse dist3to12 < Limit Then
                        ' we need to check whether any other area, triangle or beam connection not exist
                        Dim Onn12 As Boolean = Not IsBeamLine(NumberBeams, BeamI, BeamJ, n1, n2)
                        Dim Onn23 As Boolean = Not IsBeamLine(NumberBeams, BeamI, BeamJ, n2, n3)
                        Dim Onn31 As Boolean = Not IsBeamLine(NumberBeams, BeamI, BeamJ, n3, n1)
                        Dim Success As Boolean = False
                        If dist3to12 < Limit Then
                            ' the distance between line and 3rd point is small
                            If Onn12 = True Then ' Do not merge if there is links
                                ' here we do no have any link 
                                ' now see is it connected to any other triangle
                                Success = MergeTriangleEdgeWithOtherTriangle(I, 1, NumberTriangles, triangle,
                                                                             optriangle, triangleUsed, triangleAng, PX, PY,
                                                         totAns, Answer, CutLimit, False)
                                If Success = False Then

                                    Success = MergeTriangleEdgeWithOtherArea(I, 1, NumberTriangles, triangle, triangleUsed,
                                                                             triangleAng, NumberBeams, BeamI, BeamJ,
                                                       totAns, Answer, PX, PY, False, NumberColumnPoints, ColumnPts)
                                End If
                            End If
                        End If
                        If Success = False Then
                            If Onn23 = True Then
                                Success = MergeTriangleEdgeWithOtherTriangle(I, 2, NumberTriangles, triangle,
                                                                             optriangle, triangleUsed, triangleAng, PX, PY,
                                                           totAns, Answer, CutLimit, False)
                                If Success = False Then
                                    Success = MergeTriangleEdgeWithOtherArea(I, 2, NumberTriangles, triangle, triangleUsed,
                                                                             triangleAng, NumberBeams, BeamI, BeamJ,
                                           totAns, Answer, PX, PY, False, NumberColumnPoints, ColumnPts)
                                End If
                            End If
                        End If

                        If Success = False Then
                            If Onn31 = True Then
                                Success = MergeTriangleEdgeWithOtherTriangle(I, 3, NumberTriangles, triangle,
                                                                             optriangle, triangleUsed, triangleAng, PX, PY,
                                                           totAns, Answer, CutLimit, False)
                                If Success = False Then
                                    Success = MergeTriangleEdgeWithOtherArea(I, 3, NumberTriangles, triangle, triangleUsed,
                                                                             triangleAng, NumberBeams, BeamI, BeamJ,
                                                                             totAns, Answer, PX,
                                                            PY, False, NumberColumnPoints, ColumnPts)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Loop Until found = False
        Return False
    End Function

    ''' <summary>
    ''' Single-edge version of the right-angle pairing. Edge J of triangle I, opposite vertex J5, is
    ''' paired with the neighbour across it. The angle at J5 must be within AngTol of 90, and the
    ''' side-angle rules are the same as in MergeForBestTriangle90Vs90. The new quad is J5, J2, J1,
    ''' J3, made counter-clockwise, and both triangles are marked used.
    ''' </summary>
    Private Function MergeTriangleEdgeWithOtherTriangle(I As Integer, EdgeNumber As Integer, NumberTriangles As Integer,
                                             Triangle(,) As Integer,
                    OpTriangles(,) As Integer, ByRef TriangleUsed() As Boolean, triangleAng(,) As Double,
                    px() As Double, py() As Double,
                    ByRef totAns As Integer, ByRef Answer() As udtSpArea, AngTol As Double,
                                                    Optional CheckMaxAngleOnly As Boolean = False) As Boolean
        If TriangleUsed(I) = True Then Return False

        For J = EdgeNumber To EdgeNumber
            Dim J4 As Integer = OpTriangles(J, I)
            If J4 <= 0 Then Continue For
            If TriangleUsed(J4) = True Then Continue For
            ' Here the J4 th triangle does not used so far
            ' we need to do the merging 

            ' find J1 
            Dim J5 As Integer = Triangle(J, I)
            Dim J1 As Integer
            Dim J2 As Integer
            Dim J3 As Integer
            Dim ang2 As Double, ang3 As Double

            Select Case J
                Case 1
                    J2 = Triangle(2, I)
                    J3 = Triangle(3, I)
                    ang2 = triangleAng(2, I)
                    ang3 = triangleAng(3, I)
                Case 2
                    J2 = Triangle(3, I)
                    J3 = Triangle(1, I)
                    ang2 = triangleAng(3, I)
                    ang3 = triangleAng(1, I)
                Case 3
                    J2 = Triangle(1, I)
                    J3 = Triangle(2, I)
                    ang2 = triangleAng(1, I)
                    ang3 = triangleAng(2, I)
            End Select
            ' To decide whether the angle J5 is close to 90
            If System.Math.Abs(triangleAng(J, I) - 90.0#) >= AngTol Then Continue For

            ' J1 is the neighbour's point off the shared side: its three-point sum minus J2 and
            ' J3.
            J1 = Triangle(1, J4) + Triangle(2, J4) + Triangle(3, J4)
            J1 = J1 - J2 - J3
            Dim ang1, ang4, ang5, ang6 As Double
            If J1 = Triangle(1, J4) Then
                ang1 = triangleAng(1, J4)
                ang4 = triangleAng(2, J4)
                ang5 = triangleAng(3, J4)
            ElseIf J1 = Triangle(2, J4) Then
                ang1 = triangleAng(2, J4)
                ang4 = triangleAng(1, J4)
                ang5 = triangleAng(3, J4)
            ElseIf J1 = Triangle(3, J4) Then
                ang1 = triangleAng(3, J4)
                ang4 = triangleAng(1, J4)
                ang5 = triangleAng(2, J4)
            End If

            ' Same clear-and-restore rule for the side angles: the sums within 2 degrees of 90 or
            ' 270 restore both flags, and only check2 decides.
            Dim check1 As Boolean = True
            If (Math.Abs(ang2 - 90.0#) < 2) OrElse (System.Math.Abs(ang3 - 90.0#) < 2) Then check1 = False
            Dim check2 As Boolean = True
            If Math.Abs(ang4 - 90.0#) < 2.0# OrElse Math.Abs(ang5 - 90.0#) < 2.0# Then check2 = False
            Dim ang1p As Double
            Dim ang2p As Double
            ang1p = ang2 + ang4
            ang2p = ang3 + ang5
            If check1 = False OrElse check2 = False Then
                If (System.Math.Abs(ang1p - 90.0#) < 2.0#) OrElse (System.Math.Abs(ang2p - 90.0#) < 2.0#) Then
                    check1 = True : check2 = True
                ElseIf (System.Math.Abs(ang1p - 270) < 2.0#) OrElse (System.Math.Abs(ang2p - 270) < 2.0#) Then
                    check1 = True : check2 = True
                Else
                    If check1 = False Then check2 = False
                End If
            End If
            If check2 = True Then
                ' do nothing
            Else
                Continue For
            End If

            Dim check As Boolean = False
            If CheckMaxAngleOnly = True Then
                Dim ang7, ang8 As Double
                ANg6 = d_angle(px(J5), py(J5), px(J2), py(J2), px(J1), py(J1))
                ang7 = d_angle(px(J2), py(J2), px(J1), py(J1), px(J3), py(J3))
                ang8 = d_angle(px(J1), py(J1), px(J3), py(J3), px(J5), py(J5))
                If ANg6 < 150 AndAlso ang7 < 150 AndAlso ang8 < 150 Then check = True
            Else
                check = True
            End If

            If check = False Then Continue For
            ' Outside the max-angle mode, the neighbour's angle at J1 must also be within AngTol
            ' of 90.
            If CheckMaxAngleOnly = False AndAlso System.Math.Abs(ang1 - 90.0) >= AngTol Then Continue For

            totAns = totAns + 1
            ReDim Preserve Answer(totAns)
            With Answer(totAns)
                .TotalPoints = 4
                ReDim .Points(4)
                .Points(1).X = px(J5)
                .Points(1).Y = py(J5)
                .Points(2).X = px(J2)
                .Points(2).Y = py(J2)
                .Points(3).X = px(J1)
                .Points(3).Y = py(J1)
                .Points(4).X = px(J3)
                .Points(4).Y = py(J3)
                .Points(1).n = J5
                .Points(2).n = J2
                .Points(3).n = J1
                .Points(4).n = J3
                .MakeCounterClockWise()
            End With
            TriangleUsed(I) = True
            TriangleUsed(OpTriangles(J, I)) = True
            Return True
        Next
        ' Not possible to make the new area then return False
        Return False
    End Function

    ''' <summary>
    ''' For each live three-corner area with a corner within 1 degree of 90, takes the next two
    ''' corners in order. Any live area that shares the side joining them, with inner angles under
    ''' 180 degrees at both ends, is merged in and retired. The loop goes on with further areas
    ''' against the updated shape.
    ''' </summary>
    Private Function MergeRightAngleTrianglesTypeAreasToMakeGoodRectangles(ByRef totAns As Integer, Answer() As udtSpArea,
                                                               AngTol As Double,
                                        NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer) As Boolean
        For I = 1 To totAns
            If Answer(I).alive = True Then
                Dim ang() As Double
                Dim NumberCorners As Integer = 0
                ang = Answer(I).InnerAngles(False)
                Dim cor() As Integer
                cor = Answer(I).FindCorners(ang, NumberCorners, False)
                If NumberCorners <> 3 Then Continue For
                Dim corner1 As Integer = 0, corner2 As Integer = 0, corner3 As Integer = 0
                For J As Integer = 1 To 3
                    ' corner1 is the first corner near 90, and corner2 and corner3 follow it in
                    ' cyclic corner order, so the side tested is the one between the two non-right
                    ' corners.
                    If Math.Abs(ang(cor(J)) * 180.0# / Math.PI - 90.0#) < 1.0# Then
                        corner1 = cor(J)
                        Dim p5 As Integer = J + 1
                        If p5 > 3 Then p5 = 1
                        corner2 = cor(p5)
                        p5 += 1
                        If p5 > 3 Then p5 = 1
                        corner3 = cor(p5)
                        Exit For
                    End If
                Next
                If corner1 > 0 AndAlso corner3 > 0 AndAlso corner2 > 0 Then
                    For J = 1 To totAns
                        If J <> I AndAlso Answer(J).alive = True Then
                            Dim Edge As Integer
                            Edge = Answer(J).FindEdgeIJ(Answer(I).Points(corner2).n, Answer(I).Points(corner3).n)
                            If Edge > 0 Then
                                Dim anj() As Double
                                anj = Answer(J).InnerAngles(False)
                                Dim Edge1 As Integer = Edge + 1
                                If Edge1 > Answer(J).TotalPoints Then Edge1 = 1
                                ' We can merge the triangle only if the inner angle of 
                                'another area is less than 180 at both common edges' end
                                If anj(Edge) * 180 / Math.PI < 180 AndAlso anj(Edge1) * 180 / Math.PI < 180 AndAlso
                                   MergeTwoAreasByRemovingCommonEdge(Answer(I), Answer(J),
                                AngTol, NumberBeams, BeamI, BeamJ) = True Then
                                    Answer(J).alive = False
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Splices the third point of triangle TriangleIndex into the first side of area areaIndex that
    ''' the triangle shares. Sides with an end angle within 3 degrees of 90, and beam sides, are
    ''' skipped. No quality comparison is made; the result is True once a point is inserted.
    ''' </summary>
    Private Function MergeOneTriangleAndOneArea(TriangleIndex As Integer, areaIndex As Integer,
NumberTriangle As Integer, Triangle(,) As Integer, ByRef Triangleused() As Boolean,
                             NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer,
                             ByRef totAns As Integer, ByRef Answer() As udtSpArea, Px() As Double, Py() As Double) As Boolean

        Dim I As Integer = TriangleIndex
        Dim Angtol As Double = 3
        Dim rc As Boolean = False


        If Triangleused(I) = False Then
            Dim J = areaIndex
            Dim i5 As Integer = Triangle(1, I)
            Dim pt5 As Integer = Triangle(2, I)
            Dim pt6 As Integer = Triangle(3, I)
            Dim ang() As Double
            ang = Answer(J).InnerAngles(True)
            For K = 1 To Answer(J).TotalPoints
                Dim L As Integer = K + 1
                If L > Answer(J).TotalPoints Then L = 1
                If System.Math.Abs(ang(K) - 90) <= Angtol OrElse System.Math.Abs(ang(L) - 90) <= Angtol Then Continue For
                ' Here we have small angle
                Dim i6 As Integer = Answer(J).Points(K).n
                Dim ptp As Integer
                If K = Answer(J).TotalPoints Then
                    ptp = Answer(J).Points(1).n
                Else
                    ptp = Answer(J).Points(K + 1).n
                End If
                If IsBeamLine(NumberBeams, BeamI, BeamJ, i6, ptp) = True Then Continue For
                ' Now Check the common point
                If i6 <> i5 AndAlso i6 <> pt5 AndAlso i6 <> pt6 Then Continue For
                If ptp <> i5 AndAlso ptp <> pt5 AndAlso ptp <> pt6 Then Continue For
                ' pt7 is the triangle's point that is not on the shared side; it is inserted
                ' between positions K and K+1.
                Dim pt7 As Integer = i5 + pt5 + pt6 - i6 - ptp
                With Answer(J)
                    .TotalPoints += 1
                    ReDim Preserve .Points(.TotalPoints)
                    For II = .TotalPoints - 1 To K + 1 Step -1
                        .Points(II + 1) = .Points(II).Clone
                    Next
                    .Points(K + 1).n = pt7
                    .Points(K + 1).X = Px(pt7)
                    .Points(K + 1).Y = Py(pt7)
                End With

                Triangleused(I) = True
                rc = True
                Exit For
            Next
        End If
        Return rc

    End Function

    ''' <summary>
    ''' Finds, in a fan already put in adjacent order, runs of consecutive triangles whose angles at
    ''' the node sum to within 1 degree of 90. For a full fan (sum 360) the search is cyclic, starts
    ''' after the largest angle, and can record up to four runs. Otherwise it goes forward from
    ''' position 1 and records one run. True when at least one run is recorded.
    ''' </summary>
    Private Function FindNode90Triangles(NodeIndex As Integer, NodeTriangle() As UdtIntegerIndex,
                                         NodeAngle() As UdtDoubleIndex,
                                             ByRef Node90Triangle() As UdtIntegerIndex,
                                             ByRef Node90Triangle2() As UdtIntegerIndex,
                                             ByRef Node90Triangle3() As UdtIntegerIndex,
                                             ByRef Node90Triangle4() As UdtIntegerIndex) As Boolean
        ' Purpose of this routine
        ' Find the group of triangle of the node which has 90 angle in the current node
        ' All triangles are continuous. The sum of the angles between the triangle sides is 90
        If NodeTriangle(NodeIndex).Total <= 1 Then Return False
        Dim AllCornerSide As Boolean = False
        Dim TotAngle As Double = 0.0#
        Dim Startindex As Integer = 1
        For L = 1 To NodeAngle(NodeIndex).Total
            TotAngle += NodeAngle(NodeIndex).Value(L)
            If L = 1 Then
                Startindex = 1
            ElseIf NodeAngle(NodeIndex).Value(L) > NodeAngle(NodeIndex).Value(Startindex) Then
                Startindex = L
            End If
        Next
        ' A sum within 1 degree of 360 means the triangles close all the way around the node.
        If System.Math.Abs(TotAngle - 360) < 1 Then AllCornerSide = True
        Node90Triangle(NodeIndex).Total = 0
        ReDim Node90Triangle(NodeIndex).Value(0)
        Startindex += 1
        If Startindex > NodeAngle(NodeIndex).Total Then Startindex = 1

        Dim StartK As Integer = Startindex
        If AllCornerSide = False Then
            StartK = 1
        End If

NextK:
        Dim Angle As Double = NodeAngle(NodeIndex).Value(StartK)

        Dim total As Integer = 1
        Dim tt(NodeTriangle(NodeIndex).Total) As Integer
        tt(total) = NodeTriangle(NodeIndex).Value(StartK)
        ' A start triangle whose angle alone is 89 degrees or more does not begin a run, so the
        ' next start is tried.
        If 90.0# - Angle <= 1 Then GoTo Nextk1
        If AllCornerSide = True Then
            Dim index As Integer
            index = StartK
            Dim M As Integer = 1
            ' Angles are added cyclically until the sum is within 1 degree of 90. The run is then
            ' saved, and the sum and list restart for the next quarter. The search stops once the
            ' sum exceeds 92. Example: fan angles 45, 45, 90, 60, 120 start at 45 and give runs
            ' {1,2} and {3}.
            Do
                index += 1
                If index > NodeAngle(NodeIndex).Total Then index = 1
                If index = StartK Then GoTo Nextk1

                total = total + 1
                Angle += NodeAngle(NodeIndex).Value(index)
                tt(total) = NodeTriangle(NodeIndex).Value(index)
                If System.Math.Abs(Angle - 90.0#) < 1 Then
                    Select Case M
                        Case 1
                            With Node90Triangle(NodeIndex)
                                .Total = total
                                ReDim .Value(total)
                                For K = 1 To total
                                    .Value(K) = tt(K)
                                Next
                            End With
                            M = 2 : Angle = 0.0# : ReDim tt(NodeTriangle(NodeIndex).Total)
                            total = 0
                        Case 2
                            With Node90Triangle2(NodeIndex)
                                .Total = total
                                ReDim .Value(total)
                                For K = 1 To total
                                    .Value(K) = tt(K)
                                Next
                            End With
                            M = 3 : Angle = 0.0# : ReDim tt(NodeTriangle(NodeIndex).Total)
                            total = 0
                        Case 3
                            With Node90Triangle3(NodeIndex)
                                .Total = total
                                ReDim .Value(total)
                                For K = 1 To total
                                    .Value(K) = tt(K)
                                Next
                            End With
                            M = 4 : Angle = 0.0# : ReDim tt(NodeTriangle(NodeIndex).Total)
                            total = 0
                        Case 4
                            With Node90Triangle4(NodeIndex)
                                .Total = total
                                ReDim .Value(total)
                                For K = 1 To total
                                    .Value(K) = tt(K)
                                Next
                            End With
                            Return True
                    End Select
                End If
            Loop Until Angle - 90.0# > 2.0#
            ' If not even one run was saved, the next start position is tried.
            If M <= 1 Then GoTo Nextk1
            Return True
        Else
            ' For an open fan the run is built forward only, with no wrapping, and the first run
            ' found is returned.
            For K = StartK + 1 To NodeAngle(NodeIndex).Total
                Angle += NodeAngle(NodeIndex).Value(K)
                total = total + 1
                tt(total) = NodeTriangle(NodeIndex).Value(K)
                If System.Math.Abs(Angle - 90.0#) < 1.0# Then
                    With Node90Triangle(NodeIndex)
                        .Total = total
                        ReDim .Value(total)
                        For M = 1 To total
                            .Value(M) = tt(M)
                        Next
                    End With
                    Return True
                End If
                If Angle - 90.0# > 2.0# Then
                    Exit For
                End If
            Next
        End If
Nextk1:
        StartK += 1
        If StartK > NodeAngle(NodeIndex).Total Then StartK = 1
        If AllCornerSide = True Then
            ' The cyclic search stops when every start position has been tried; the linear one
            ' stops at the last position.
            If StartK = Startindex Then GoTo Final
            GoTo NextK
        Else
            If StartK = NodeAngle(NodeIndex).Total Then
                GoTo Final
            Else
                GoTo NextK
            End If
        End If

Final:
        Return False
    End Function

    ''' <summary>
    ''' Scans the non-area points for one lying on segment I-J, by the collinearity test, or within
    ''' LengthTolerance of the line while I-J is the longest side of the triangle they form. For the
    ''' first such K, it queues lines I-K and J-K as two new entries and returns True. Example:
    ''' I=(0,0), J=(4,0), K=(2,0) queues I-K and J-K.
    ''' </summary>
    Friend Function CanConnectTwoPointsByCheckingCloseByPoints(I As Integer, J As Integer, NumberPoints As Integer,
               PX() As Double, PY() As Double, IsAreaPoint() As Boolean, LengthTolerance As Double,
            ByRef NumberSmallTriangleExtraLines As Integer, ByRef SmallTriangleExtraLineI() As Integer,
            ByRef SmallTriangleExtraLineJ() As Integer) As Boolean
        ' This will check any point between the line I to J within the limit
        ' If it finds then it will add lines I-k and J -k
        ' It will retrn true it could detect any point k
        Dim xi As Double = PX(I)
        Dim yi As Double = PY(I)
        Dim xj As Double = PX(J)
        Dim yj As Double = PY(J)
        Dim k As Integer
        Dim DistI As Double = Math.Sqrt(Math.Pow(PX(I) - PX(J), 2.0#) + Math.Pow(PY(I) - PY(J), 2.0#))
        Dim Distik As Double, Distjk As Double

        Dim check As Boolean
        For K1 As Integer = 1 To NumberPoints
            If IsAreaPoint(K1) = True Then Continue For
            k = K1
            If k <> I And k <> J Then
                Distik = Math.Sqrt(Math.Pow(PX(I) - PX(k), 2.0#) + Math.Pow(PY(I) - PY(k), 2.0#))
                Distjk = Math.Sqrt(Math.Pow(PX(J) - PX(k), 2.0#) + Math.Pow(PY(J) - PY(k), 2.0#))
                ' The collinearity test allows only LengthTolerance/10000, so a point slightly off
                ' the line is caught by the distance test that follows instead.
                If Math.Abs(DistI - Distik - Distjk) < LengthTolerance / 10000.0# Then
                    check = True
                    NumberSmallTriangleExtraLines += 2
                    ReDim Preserve SmallTriangleExtraLineI(NumberSmallTriangleExtraLines), SmallTriangleExtraLineJ(NumberSmallTriangleExtraLines)
                    SmallTriangleExtraLineI(NumberSmallTriangleExtraLines - 1) = I
                    SmallTriangleExtraLineJ(NumberSmallTriangleExtraLines - 1) = k
                    SmallTriangleExtraLineI(NumberSmallTriangleExtraLines) = J
                    SmallTriangleExtraLineJ(NumberSmallTriangleExtraLines) = k
                    Exit For
                ElseIf DistanceBetweenLineAndPoint(PX(I), PY(I), PX(J), PY(J), PX(k), PY(k)) < LengthTolerance Then
                    If (DistI > Distik AndAlso DistI > Distjk) Then
                        check = True
                        NumberSmallTriangleExtraLines += 2
                        ReDim Preserve SmallTriangleExtraLineI(NumberSmallTriangleExtraLines), SmallTriangleExtraLineJ(NumberSmallTriangleExtraLines)
                        SmallTriangleExtraLineI(NumberSmallTriangleExtraLines - 1) = I
                        SmallTriangleExtraLineJ(NumberSmallTriangleExtraLines - 1) = k
                        SmallTriangleExtraLineI(NumberSmallTriangleExtraLines) = J
                        SmallTriangleExtraLineJ(NumberSmallTriangleExtraLines) = k
                        Exit For
                    End If
                End If
            End If
        Next
        Return check
    End Function

    Private Function BreakColumnLineDueToIntermediatePoints(I As Integer, J As Integer, NumberPoints As Integer,
                         PX() As Double, PY() As Double, LengthTolerance As Double) As Integer()
        ' This function will check any point between the line I to J within the limit
        'If it finds then it will return the total list
        Dim xi As Double = PX(I)
        Dim yi As Double = PY(I)
        Dim xj As Double = PX(J)
        Dim yj As Double = PY(J)
        Dim xk As Double, yk As Double
        Dim NumberPointOnLine As Integer = 0
        Dim Increment As Integer = 10
        Dim ExtraNode(10) As Integer
        Dim index(10) As Integer
        Dim dist(10) As Double
        For K = 1 To NumberPoints
            xk = PX(K)
            yk = PY(K)
            If PointCloseToLine(xi, yi, xj, yj, xk, yk, LengthTolerance) Then
                NumberPointOnLine += 1
                If NumberPointOnLine >= UBound(ExtraNode) Then
                    ReDim Preserve ExtraNode(NumberPointOnLine + Increment)
                    ReDim Preserve index(NumberPointOnLine + Increment)
                    ReDim Preserve dist(NumberPointOnLine + Increment)
                End If
                ExtraNode(NumberPointOnLine) = K
                dist(NumberPointOnLine) = Math.Sqrt(Math.Pow(xi - xk, 2.0#) + Math.Pow(yi - yk, 2.0#))
                index(NumberPointOnLine) = NumberPointOnLine
            End If

        Next
        ' sort the dist array
        Array.Sort(dist, index, 1, NumberPointOnLine)
        Dim NewExtraNode(NumberPointOnLine) As Integer
        For k = 1 To NumberPointOnLine
            NewExtraNode(k) = ExtraNode(index(k))
        Next
        Return NewExtraNode
    End Function

    ''' <summary>
    ''' If the node is vertex K of the triangle, appends the triangle number to NodeTriangle and its
    ''' angle at that vertex to NodeAngle, keeping the two lists aligned. Each list grows by 50 when
    ''' full.
    ''' </summary>
    Private Function AddAngleTriangleAndAngleForNode(NodeIndex As Integer, TriangleIndex As Integer, Triangle(,) As Integer,
                TriangleAngle(,) As Double,
                ByRef NodeTriangle() As UdtIntegerIndex, ByRef NodeAngle() As UdtDoubleIndex) As Boolean

        For K = 1 To 3
            If NodeIndex <> Triangle(K, TriangleIndex) Then Continue For
            With NodeTriangle(NodeIndex)
                .Total += 1
                If .Total > UBound(.Value) Then
                    ReDim Preserve .Value(.Total + 50)
                End If
                .Value(.Total) = TriangleIndex
            End With
            With NodeAngle(NodeIndex)
                .Total += 1
                If .Total > UBound(.Value) Then
                    ReDim Preserve .Value(.Total + 50)
                End If
                .Value(.Total) = TriangleAngle(K, TriangleIndex)
            End With
        Next
        Return True
    End Function

    ''' <summary>
    ''' Area-to-area merging, the same as in the main routine but with a 15 degree tolerance. Pairs
    ''' where at least one area has an angle under 40 degrees are tried. After a pass with any
    ''' merge, dead areas are compacted with their Connected flags, and the whole scan restarts from
    ''' Again2. The function returns True when a scan merges nothing.
    ''' </summary>
    Friend Function MergeAreasToMakeGoodAreas(ByRef totAns As Integer, ByRef Answer() As udtSpArea, NumberColumnPoints As Integer,
                    ColumnPts() As Integer, NumberBeams As Integer, BeamI() As Integer, BeamJ() As Integer) As Boolean
        ' Purpose :-
        ' this routine will try to merge any common elements between the two areas if they meet certain criteria
        ' criteria is
        '-----------------------------------------------------------------------------------------
        ' The common line is a series of continuous line
        ' two areas intersects at several places or sides
        ' None of the lines at common edge does not appear any line of Columns or Beams
        ' Angle at the common edge end not close to 180 or 90
        ' Needs to check if we necessarily can have that series of lines merged

        Dim BothAreaConnectedThroughCommonSeries As Boolean = False
        Dim TotalVariables As Integer = 0
        Dim change As Boolean = False
        Dim Connected(totAns) As Boolean

        For m = 1 To totAns
            Connected(m) = True
            Dim angI() As Double
            angI = Answer(m).InnerAngles(False)
            For N = 1 To Answer(m).TotalPoints
                If angI(N) * 180 / Math.PI < 40.0 Then
                    Connected(m) = False
                    Exit For
                End If
            Next
        Next
        Dim AngTol1 As Double = 15
        TotalVariables = 0
        change = False
Again2:
        ' start first two
        For I = 1 To totAns
            If Answer(I).alive = False Then Continue For
            For J = I + 1 To totAns
                If Answer(J).alive = False Then Continue For
                If Not (Connected(I) = True AndAlso Connected(J) = True) Then

                    Dim TotSeries As Integer = 0
                    Dim Series(0) As UdtIntegerIndex
                    ' Check whether both areas are connectd to each other in a common note
                    If FindSeriesOfCommonEdgesInTwoAreas(I, J, Answer, NumberColumnPoints, ColumnPts, NumberBeams, BeamI, BeamJ,
       TotSeries, Series) Then
                        Dim AreaI, AreaJ As udtSpArea
                        AreaI = Answer(I).Clone
                        AreaJ = Answer(J).Clone

                        If TwoAreasCommonEdgeSeriesMerging(I, J, Answer, NumberColumnPoints, ColumnPts, NumberBeams, BeamI, BeamJ, TotSeries, Series, AngTol1) Then
                            Answer(J).alive = False
                            Connected(I) = True
                            Connected(J) = True
                            Dim ang() As Double
                            ang = Answer(I).InnerAngles(False)
                            For N = 1 To Answer(I).TotalPoints
                                If ang(N) * 180 / Math.PI < 40.0 Then
                                    Connected(I) = False
                                    Exit For
                                End If
                            Next

                            ' This is display only portion of code 
                            Dim at(3) As udtSpArea
                            at(1) = AreaI.Clone
                            at(2) = AreaJ.Clone
                            at(3) = Answer(I).Clone

                            MeshingDisplayFormShowing = False
                            MeshingDisplayFormShowing = True
                            change = True
                            Exit For
                        End If
                    End If
                End If
            Next J
        Next I

        ' Compaction moves live areas down in order, carrying Connected with them, and trims
        ' Answer before the scan restarts.
        If change = True Then
            ' the above triangle is merged into other to increase its size.
            ' So now we have one empty space. so need to remove that so array size can be reduced.
            TotalVariables = 0
            For I = 1 To totAns
                If Answer(I).alive = True Then
                    TotalVariables += 1
                    If I <> TotalVariables Then
                        Answer(TotalVariables) = Answer(I).Clone
                        Connected(TotalVariables) = Connected(I)
                    End If
                End If
            Next
            If TotalVariables <> totAns Then
                totAns = TotalVariables
                ReDim Preserve Answer(TotalVariables)
            End If
            MeshingDisplayFormShowing = BothAreaConnectedThroughCommonSeries
            MeshingDisplayFormShowing = True
            change = False
            GoTo Again2
        End If
        Return True
    End Function

End Module
