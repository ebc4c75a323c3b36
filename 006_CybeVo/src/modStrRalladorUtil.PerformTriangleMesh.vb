' Splits a closed polygon into triangles by repeatedly cutting off one corner triangle. It then
' passes the triangles to merging and optional subdivision routines, and offers helpers that give
' coincident points one shared number. PerformTriangleMesh drives the loop: each pass refreshes
' the vertex angles with AngleCalculations, tries the fixed patterns for four-, five- and
' six-point polygons, and otherwise lets TrianglesFromArea cut one triangle and shrink the
' polygon. The polygon, its global node numbers in ar_nod, the running triangle count and the
' output array are shared ByRef between these methods, and ar_nod must stay parallel to the
' polygon's points. CleanAreas, AddPointNumbers and AddPointForNumbering work on a finished area
' list, compacting it and renumbering its vertices.
Imports System.Drawing
Imports System.Windows.Forms

Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil
    Partial Friend Structure udtSpArea
        Implements IFileIO

        ''' <summary>
        ''' Fans a six-point polygon into four triangles that all share vertex p, the entry at
        ''' position NBN of MinAngleIndex. The caller only uses it when no interior angle exceeds
        ''' pi. The other five vertices follow p in boundary order with wrap-around: for p=4 they
        ''' are 5, 6, 1, 2, 3, giving triangles (4,5,6), (6,1,4), (1,2,4) and (2,3,4). It always
        ''' returns True.
        ''' </summary>
        Private Function TrianglesFor6NodeArea(inArea As udtSpArea, NBN As Integer, MinAngleIndex() As Integer, ar_nod() As Integer, ByRef totOutAreas As Integer, ByRef outAreas() As udtSpArea) As Boolean
            'add triangles formed by corners
            Dim PrevP As Integer, Q As Integer, NextP As Integer, NextNextP As Integer, NextNextNextP As Integer, LastP As Integer, p As Integer
            Dim ap, aq, anp, aN1, aN2, aN3 As Integer

            p = MinAngleIndex(NBN)
            ' Each step wraps past NBN back to 1, so the walk follows the closed boundary and
            ' visits the five other vertices exactly once.
            Q = p + 1
            If Q > NBN Then Q = 1
            NextP = Q + 1
            If NextP > NBN Then NextP = 1
            NextNextP = NextP + 1
            If NextNextP > NBN Then NextNextP = 1
            NextNextNextP = NextNextP + 1
            If NextNextNextP > NBN Then NextNextNextP = 1
            LastP = NextNextNextP + 1
            If LastP > NBN Then LastP = 1

            ' Corners take their global numbers from ar_nod rather than their local positions, so
            ' the triangles keep the numbering of the outline they came from.
            ap = ar_nod(p)
            aq = ar_nod(Q)
            anp = ar_nod(NextP)
            aN1 = ar_nod(NextNextP)
            aN2 = ar_nod(NextNextNextP)
            aN3 = ar_nod(LastP)

            ' The array grows by one slot only when it is full; ReDim Preserve keeps the triangles
            ' already written by earlier calls.
            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                .Points(1) = inArea.Points(p).Clone
                .Points(2) = inArea.Points(Q).Clone
                .Points(3) = inArea.Points(NextP).Clone

                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"

                .Points(1).n = ap
                .Points(2).n = aq
                .Points(3).n = anp

            End With

            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                .Points(1) = inArea.Points(NextP).Clone
                .Points(2) = inArea.Points(NextNextP).Clone
                .Points(3) = inArea.Points(p).Clone

                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"

                .Points(1).n = anp
                .Points(2).n = aN1
                .Points(3).n = ap

            End With

            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                .Points(1) = inArea.Points(NextNextP).Clone
                .Points(2) = inArea.Points(NextNextNextP).Clone
                .Points(3) = inArea.Points(p).Clone

                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"

                .Points(1).n = aN1
                .Points(2).n = aN2
                .Points(3).n = ap

            End With

            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                .Points(1) = inArea.Points(NextNextNextP).Clone
                .Points(2) = inArea.Points(LastP).Clone
                .Points(3) = inArea.Points(p).Clone

                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"

                .Points(1).n = aN2
                .Points(2).n = aN3
                .Points(3).n = ap

            End With


            Return True
        End Function

        ''' <summary>
        ''' Cuts one ear off the current polygon. It tries vertices in MinAngleIndex order, emits
        ''' triangle (previous, vertex, next) for the first acceptable one, and removes that vertex
        ''' from inArea and ar_nod, lowering NBN by one. Returns True when a triangle was cut,
        ''' including the final one when NBN was 3 (NBN then becomes 0). Returns False when no
        ''' vertex qualified in either of its two passes.
        ''' </summary>
        Private Function TrianglesFromArea(ByVal OriginalArea As udtSpArea, ByRef inArea As udtSpArea, ByRef NBN As Integer, NBNOriginal As Integer, MinAngleIndex() As Integer,
                                           alfa_array() As Double, ByRef ar_nod() As Integer, ByRef totOutAreas As Integer,
                                           ByRef outAreas() As udtSpArea) As Boolean

            Dim Pb As Integer, pm1 As Integer, pc As Integer, pp1 As Integer


            Dim pmm As Integer, ppp As Integer, pp1p1 As Integer, pm1m1 As Integer
            Dim Xb As Double, Xc As Double, Xpp1 As Double, Xpm1 As Double
            Dim Yb As Double, Yc As Double, Ypp1 As Double, Ypm1 As Double

            Dim pmmm As Integer, pppp As Integer
            Dim Xmm As Double, Xmmm As Double, Xmmmm As Double, Xppp As Double, Xpppp As Double, Xp1p1p1 As Double, Xp1p1 As Double
            Dim Ymm As Double, Ymmm As Double, Ymmmm As Double, Yppp As Double, Ypppp As Double, Yp1p1p1 As Double, Yp1p1 As Double

            Dim AN1 As Integer, AN2 As Integer, AN3 As Integer, AN4 As Integer, AN5 As Integer, AN6 As Integer, ap As Integer, aq As Integer, anp As Integer
            Dim C1 As Double, C2 As Double, C3 As Double, c4 As Double, C5 As Double, C6 As Double
            Dim InteRed As Boolean, MakeOutAreas As Boolean, LoopDone As Boolean
            Dim J As Integer, K As Integer, I As Integer, P5 As Integer, P6 As Integer, JJ As Integer, Q As Integer
            Dim EdgeX As Double, EdgeY As Double, NewX As Double, NewY As Double, NewZ As Double, TotNewPts As Integer
            Dim NewPts() As udtSpPoint, NewEdges() As udtSpLine, NewInNodeiNum() As Integer, NewInNodeiEdges() As Integer
            Dim EdgeL As Double, Tot As Integer, TotEdges As Integer, TotM As Integer
            Dim ETO As Boolean, NewIn As Boolean
            Dim totNewInNodes2 As Integer, totNewInEdges2 As Integer
            Dim NPM As Integer, NewMeshed() As Integer
            Dim Pw As Integer
            Dim DoneMeshing As Boolean
            Dim LineDone() As Boolean
            Dim Totp As Integer

            Dim newArea As udtSpArea, TotPts As Integer

            Dim InX As Double, InY As Double, InX2 As Double, InY2 As Double, CI As Double, InStressPoints() As udtSpPoint
            Dim findNewXY As Double, findNewXY2 As Double, NewL As Double, NewL2 As Double
            Dim PointAdded As Boolean, SE As Integer, ModI As Integer, IWoM As Integer

            Dim TriArea As udtSpArea, Angles() As Double, JInside As Boolean, Ang1 As Double
            Dim PP0 As Integer, PP2 As Integer

            Dim findNewX1 As Double, findNewY1 As Double, findNewZ1 As Double, PointIsInside As Boolean
            Dim G As Double, H As Double, aar_nod() As Integer
            Dim h1 As Integer
            Dim ex As Double, ey As Double, ex1 As Double, ey1 As Double
            Dim Done() As Boolean

            Dim Areas1 As udtSpArea
            Dim AnglesLargerThan180 As Integer
            Dim Count As Integer, NotDone As Boolean, FirstAngleLegrerThan180 As Integer
            Dim PrevP As Integer, MinP As Integer, NextP As Integer
            Dim X1 As Double, Y1 As Double, x2 As Double, y2 As Double, CX As Double, CY As Double, CX2 As Double, CY2 As Double
            Dim PointTol1 As Double

            ' NotDone marks the first, stricter pass. When that pass cuts nothing, a second pass
            ' runs without the neighbor-proximity checks, and after it the loop ends.
            Count = 0
            LoopDone = False
            NotDone = True
            Do
                For J = 1 To NBN
                    P5 = MinAngleIndex(J)
                    ' Vertices whose angle is 0.9*pi or more are skipped in both passes, so reflex
                    ' and nearly straight corners are never cut.
                    If alfa_array(P5) >= 0.9 * Math.PI Then GoTo 603
                    Q = P5  'store the minimum angle point number in Q
                    ' Neighbors wrap around the closed boundary: for P5=1 the previous vertex is
                    ' NBN, and for P5=NBN the next is 1.
                    Pb = P5 - 1 'previous point number
                    If Pb < 1 Then Pb = NBN
                    pp1 = P5 + 1 'next point number
                    If pp1 > NBN Then pp1 = 1


                    'New Indexs set
                    PrevP = Pb
                    MinP = Q
                    NextP = pp1
                    ap = ar_nod(PrevP)
                    aq = ar_nod(MinP)
                    anp = ar_nod(NextP)
                    ap = ar_nod(PrevP)
                    InteRed = False
                    Xb = inArea.Points(Pb).X
                    Yb = inArea.Points(Pb).Y
                    Xpp1 = inArea.Points(pp1).X
                    Ypp1 = inArea.Points(pp1).Y
                    ' The candidate diagonal from Pb to pp1 is tested against every edge of the
                    ' current polygon, including the closing edge from NBN back to 1. CX is
                    ' rounded to 12 decimals, and only a value strictly between 0 and 1 rejects
                    ' the vertex.
                    For I = 1 To NBN
                        X1 = inArea.Points(I).X
                        Y1 = inArea.Points(I).Y
                        If I <> NBN Then
                            x2 = inArea.Points(I + 1).X
                            y2 = inArea.Points(I + 1).Y
                        Else
                            x2 = inArea.Points(1).X
                            y2 = inArea.Points(1).Y
                        End If
                        If FindIntersectionPoint(X1, Y1, x2, y2, Xb, Yb, Xpp1, Ypp1, CX, CY, True) Then
                            CX = Math.Round(CX, 12)
                            If CX > 0.0# AndAlso CX < 1 Then
                                InteRed = True
                                Exit For
                            End If
                        End If
                    Next

                    ' Once vertices have been removed, the diagonal is also checked against the
                    ' original outline, whose edges the shrunken polygon no longer carries.
                    If Not InteRed AndAlso NBNOriginal <> NBN Then

                        For I = 1 To OriginalArea.TotalPoints
                            x1 = OriginalArea.Points(I).X
                            y1 = OriginalArea.Points(I).Y
                            If I <> OriginalArea.TotalPoints Then
                                x2 = OriginalArea.Points(I + 1).X
                                y2 = OriginalArea.Points(I + 1).Y
                            Else
                                x2 = OriginalArea.Points(1).X
                                y2 = OriginalArea.Points(1).Y
                            End If
                            If FindIntersectionPoint(x1, y1, x2, y2, Xb, Yb, Xpp1, Ypp1, CX2, CY2, True) Then
                                CX2 = Math.Round(CX2, 12)
                                If CX2 > 0.0# AndAlso CX2 < 1 Then
                                    InteRed = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' Only in the first pass, for polygons above three points and for every
                    ' candidate except the last in MinAngleIndex order, the vertices beyond the
                    ' two neighbors are checked against the diagonal to avoid leaving very thin
                    ' triangles.
                    If NotDone = True AndAlso InteRed = False AndAlso NBN > 3 AndAlso J <> NBN Then
                        ' pmm and ppp lie two steps before and after P5, with wrap-around; pmmm
                        ' and pppp hold their global numbers.
                        pmm = Pb - 1
                        If pmm < 1 Then pmm = NBN
                        ppp = pp1 + 1
                        If ppp > NBN Then ppp = 1
                        pmmm = ar_nod(pmm)
                        pppp = ar_nod(ppp)
                        Xppp = inArea.Points(ppp).X
                        Yppp = inArea.Points(ppp).Y

                        ' The near-line tolerance is a twentieth of the run mesh size: for
                        ' RunMaxMeshSize 2.0 it is 0.1.
                        PointTol1 = RunMaxMeshSize / 20.0#


                        ' If ppp lies practically on the diagonal line (within LengthTol/1000000),
                        ' the cut is rejected outright. If it is merely within PointTol1, the cut
                        ' is rejected only when the triangle it forms with the diagonal has an
                        ' inner angle under 5.
                        If DistanceBetweenLineAndPoint(Xb, Yb, Xpp1, Ypp1, Xppp, Yppp, True) < modMesh.Dimensions.LengthTol / 1000000 Then
                            InteRed = True
                        Else
                            If PointCloseToLine(Xb, Yb, Xpp1, Ypp1, Xppp, Yppp, PointTol1) Then
                                TriArea.TotalPoints = 3
                                ReDim TriArea.Points(3)
                                TriArea.Points(1).X = Xb
                                TriArea.Points(1).Y = Yb
                                TriArea.Points(2).X = Xpp1
                                TriArea.Points(2).Y = Ypp1
                                TriArea.Points(3).X = Xppp
                                TriArea.Points(3).Y = Yppp
                                TriArea.MakeCounterClockWise()
                                Angles = TriArea.InnerAngles(True)
                                Ang1 = 5.0#
                                If Angles(1) < Ang1 OrElse Angles(2) < Ang1 OrElse Angles(3) < Ang1 Then InteRed = True
                            End If
                        End If

                        ' The check is repeated for pmm unless it is the same node as ppp. In a
                        ' four-point polygon with P5=2, both pmm and ppp are vertex 4, so it is
                        ' checked only once. Here closeness alone rejects the cut, with no angle
                        ' test.
                        If Not InteRed AndAlso pmmm <> pppp Then
                            Xppp = inArea.Points(pmm).X
                            Yppp = inArea.Points(pmm).Y
                            If DistanceBetweenLineAndPoint(Xb, Yb, Xpp1, Ypp1, Xppp, Yppp, True) < modMesh.Dimensions.LengthTol / 1000000 Then
                                InteRed = True
                            Else
                                If PointCloseToLine(Xb, Yb, Xpp1, Ypp1, Xppp, Yppp, PointTol1) Then InteRed = True
                            End If
                        End If
                    End If
                    ' The accepted ear is written as (Pb, P5, pp1), which keeps the boundary
                    ' direction of inArea.
                    If Not InteRed Then
                        ' When NBN is 3, this ear is the whole remaining polygon, so NBN becomes 0
                        ' and the output array is trimmed to the triangles written.
                        If NBN = 3 Then DoneMeshing = True
                        totOutAreas += 1
                        If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
                        With outAreas(totOutAreas)
                            .TotalPoints = 3
                            ReDim Preserve .Points(3)
                            .Points(1) = inArea.Points(Pb).Clone
                            .Points(2) = inArea.Points(P5).Clone
                            .Points(3) = inArea.Points(pp1).Clone

                            .Points(1).Tag = "FIXED"
                            .Points(2).Tag = "FIXED"
                            .Points(3).Tag = "FIXED"

                            .Points(1).n = ap
                            .Points(2).n = aq
                            .Points(3).n = anp

                        End With

                        Tot = NBN - 1
                        ReDim NewInNodeiNum(NBN + 1)
                        If DoneMeshing = True Then
                            NBN = 0
                            ReDim ar_nod(NBN + 1)
                            ReDim Preserve outAreas(totOutAreas)
                            LoopDone = True
                            Exit For
                        Else
                            ' Otherwise the polygon is rebuilt without P5. Points before and after
                            ' it are copied in order, so the remaining vertices keep their
                            ' boundary sequence and ar_nod stays aligned with inArea.Points.
                            Areas1.TotalPoints = NBN - 1
                            ReDim Areas1.Points(NBN - 1)
                            Tot = 0
                            For I = 1 To P5 - 1
                                Tot += 1
                                NewInNodeiNum(Tot) = ar_nod(I)
                                Areas1.Points(Tot) = inArea.Points(I).Clone
                            Next
                            For I = P5 + 1 To NBN
                                Tot += 1
                                NewInNodeiNum(Tot) = ar_nod(I)
                                Areas1.Points(Tot) = inArea.Points(I).Clone
                            Next
                            NBN -= 1
                            ReDim ar_nod(NBN + 1)
                            For I = 1 To NBN
                                ar_nod(I) = NewInNodeiNum(I)
                            Next
                            ' inArea, NBN and ar_nod are ByRef, so the caller sees the shortened
                            ' polygon and recomputes its angles before the next call.
                            inArea = Areas1.Clone
                            LoopDone = True
                            Exit For
                        End If

                    End If

603:
                Next
                ' If the first pass ends without a cut, NotDone is set False and the loop runs
                ' once more; if the second pass also ends without a cut, LoopDone is still False
                ' and the method returns False.
                If LoopDone = True OrElse Not NotDone Then
                    Return LoopDone
                Else
                    NotDone = False
                End If


            Loop

        End Function
        Private Function AngleCalculations(ByVal NBN As Integer, inArea As udtSpArea, ByRef Alfa_array() As Double, ByRef MinAngleIndex() As Integer, ByRef AnglesLargerThan180 As Integer, FirstAngleLegrerThan180 As Integer) As Boolean
            Dim pq As Integer
            Dim i As Integer
            Dim J As Integer, K As Integer, L As Integer
            Dim A1 As Double

            pq = 0
            For J = 1 To NBN
                L = J
                K = J - 1
                If K < 1 Then K = NBN
                I = J + 1
                If I > NBN Then I = 1
                A1 = d_angle(inArea.Points(L).X, inArea.Points(L).Y, inArea.Points(I).X, inArea.Points(I).Y, inArea.Points(K).X, inArea.Points(K).Y)
                Alfa_array(J) = A1
                If J = 1 Then
                    pq = J
                ElseIf Alfa_array(J) < Alfa_array(pq) Then
                    pq = J
                End If
            Next

            MinAngleIndex = inArea.ArrangePointIndexWRTAngle(Alfa_array)
            AnglesLargerThan180 = 0
            FirstAngleLegrerThan180 = 0
            ' The count of angles above pi decides which fixed pattern PerformTriangleMesh may
            ' use: the five-point pattern needs exactly one, and the six-point pattern needs none.
            For J = 1 To NBN
                If Alfa_array(J) > Math.PI Then
                    AnglesLargerThan180 += 1
                    FirstAngleLegrerThan180 = J
                End If
            Next

        End Function

        ''' <summary>
        ''' Triangulates inArea and returns a 1-based area array whose slot 0 is unused.
        ''' MaxSizeForFurtherMeshing and FurtherSubdivision only affect the subdivision step at the
        ''' end.
        ''' </summary>
        Friend Function PerformTriangleMesh(inArea As udtSpArea, Optional ByVal MaxSizeForFurtherMeshing As Double = 0.0#, Optional ByVal FurtherSubdivision As Boolean = True) As udtSpArea()

            Dim TotInitialPts As Integer, Deletedi As Integer, Deletedj As Integer, Count As Integer, numPointsWhereFurtherMeshingIsStopped As Integer
            Dim outAreas() As udtSpArea, inArea2 As udtSpArea, numPt As Integer, NumLoops As Integer
            Dim InnerBoundary() As udtSpArea
            Dim TotalInnerPoints As Integer, TotalPointsYetToConsider1 As Integer, TotalPointsYetToConsider2 As Integer
            Dim alfa_array() As Double, delta_array() As Double, minDelta As Double, New_NBN() As Integer
            Dim OriginalArea As udtSpArea
            Dim Points2X() As Double, Points2Y() As Double
            Dim TotalPoints2 As Integer
            Dim ar_nod() As Integer, TotOutAreas As Integer, MinAngleIndex() As Integer, StartPointNum As Integer
            Dim AnglesLargerThan180 As Integer, FirstAngleLegrerThan180 As Integer
            Dim I As Integer
            Dim J As Integer, PP As Integer, JJ As Integer


            ' Orienting the outline counterclockwise first gives the angle and crossing tests a
            ' fixed boundary direction.
            inArea.MakeCounterClockWise()

            Dim outAreas2(0) As udtSpArea
            MeshingDisplayFormShowing = False
            DisplayAreasForTesting(0, inArea, outAreas2, True, True, False)
            MeshingDisplayFormShowing = False

            TotInitialPts = inArea.TotalPoints
            numPt = inArea.TotalPoints

            ' OriginalArea keeps the full outline for the crossing checks in TrianglesFromArea and
            ' for the node mapping after the loop, while inArea shrinks.
            OriginalArea = inArea.Clone
            ReDim ar_nod(numPt), alfa_array(numPt)

            ' ar_nod holds each vertex's global number n, parallel to inArea.Points; the callees
            ' keep the two in step as vertices are removed.
            For I = 1 To numPt
                ar_nod(I) = inArea.Points(I).n
            Next

            TotOutAreas = 0
            ' A polygon of numPt points yields numPt-2 triangles, so numPt slots are enough,
            ' though the callees still grow the array if needed.
            ReDim outAreas(numPt)
            StartPointNum = 0
            ' StartPointNum caps the passes at the initial point count. Each ear cut removes one
            ' point and the final cut empties a triangle, so n points need at most n-2 passes.
            Do Until numPt = 0
                AngleCalculations(numPt, inArea, alfa_array, MinAngleIndex, AnglesLargerThan180, FirstAngleLegrerThan180)

                ' The fixed patterns finish the polygon in one call: four points at any time, five
                ' only with exactly one angle above pi, and six only with none. AndAlso ensures
                ' each helper runs only when its counts match.
                If numPt = 4 AndAlso TrianglesFor4NodeArea(inArea, numPt, MinAngleIndex, ar_nod, TotOutAreas, outAreas) Then
                    numPt = 0
                    ReDim ar_nod(numPt + 1)
                    ReDim Preserve outAreas(TotOutAreas)
                    Exit Do
                End If
                If numPt = 5 AndAlso AnglesLargerThan180 = 1 AndAlso TrianglesFor5NodeArea(inArea, numPt, MinAngleIndex, ar_nod, TotOutAreas, outAreas) Then
                    numPt = 0
                    ReDim ar_nod(numPt + 1)
                    ReDim Preserve outAreas(TotOutAreas)
                    Exit Do
                End If
                If numPt = 6 AndAlso AnglesLargerThan180 = 0 AndAlso TrianglesFor6NodeArea(inArea, numPt, MinAngleIndex, ar_nod, TotOutAreas, outAreas) Then
                    numPt = 0
                    ReDim ar_nod(numPt + 1)
                    ReDim Preserve outAreas(TotOutAreas)
                    Exit Do
                End If
                ' A False return means no ear could be cut. The loop then stops, keeping the
                ' triangles already made and leaving the rest of the polygon unmeshed.
                If Not TrianglesFromArea(OriginalArea, inArea, numPt, TotInitialPts, MinAngleIndex, alfa_array, ar_nod, TotOutAreas, outAreas) Then Exit Do
                If numPt = 0 Then Exit Do

                MeshingDisplayFormShowing = False
                DisplayAreasForTesting(0, OriginalArea, outAreas, True, True, False)
                MeshingDisplayFormShowing = False
                StartPointNum += 1
                If StartPointNum >= TotInitialPts Then Exit Do

            Loop

            ' The original boundary coordinates and global numbers are copied into flat arrays for
            ' the mapping below and for the display calls.
            numPt = OriginalArea.TotalPoints
            ReDim Points2X(numPt), Points2Y(numPt), New_NBN(numPt)
            For I = 1 To numPt
                Points2X(I) = OriginalArea.Points(I).X
                Points2Y(I) = OriginalArea.Points(I).Y
                New_NBN(I) = OriginalArea.Points(I).n
            Next

            'CheckForWhichNodeIsAffected
            For J = 1 To TotOutAreas
                ' For each triangle corner, Stress is set to the 1-based position of the matching
                ' global number on the original outline. A corner whose number is not on the
                ' outline keeps its Stress value.
                For PP = 1 To 3
                    For JJ = 1 To numPt
                        If outAreas(J).Points(PP).n = New_NBN(JJ) Then
                            outAreas(J).Points(PP).Stress = JJ
                            Exit For
                        End If
                    Next
                Next
            Next

            ReDim outAreas2(0)
            MeshingDisplayFormShowing = False
            DisplayAreasForTesting2("Triangle Meshing", outAreas2, outAreas, numPt, Points2X, Points2Y, New_NBN, False)
            DisplayAreasForTesting(0, OriginalArea, outAreas, True, True, False)
            MeshingDisplayFormShowing = False

            ' The list is trimmed to TotOutAreas and every triangle is marked alive before the
            ' merge passes.
            ReDim Preserve outAreas(TotOutAreas)
            For I = 1 To TotOutAreas
                outAreas(I).alive = True
            Next

            ' Merging runs six times, with the last argument rising from 5 to 50, and each call
            ' works on the result of the previous one.
            MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 5.0)
            MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 10.0)
            MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 15.0)
            MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 30.0)
            MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 40.0)
            MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 50.0)

            DisplayAreasForTesting(0, OriginalArea, outAreas, True, True, False)
            ' Without further subdivision, the merged list is returned directly.
            If Not FurtherSubdivision Then
                ReDim outAreas2(0)
                MeshingDisplayFormShowing = False
                DisplayAreasForTesting2("Triangle Meshing", outAreas2, outAreas, numPt, Points2X, Points2Y, New_NBN, False)
                MeshingDisplayFormShowing = False
                Return outAreas
            Else
                ' Otherwise the areas are split by DivideFurther3And4NodeAreas using
                ' MaxSizeForFurtherMeshing, and the same six merge passes run again on the finer
                ' list.
                DivideFurther3And4NodeAreas(MaxSizeForFurtherMeshing, TotOutAreas, outAreas)

                DisplayAreasForTesting(0, OriginalArea, outAreas, True, True, False)

                MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 5.0)
                MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 10.0)
                MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 15.0)
                MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 30.0)
                MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 40.0)
                MergeTwoTrianglesToMakeGoodRectangles(TotOutAreas, outAreas, 50.0)

                If FurtherSubdivision Then
                    MeshingDisplayFormShowing = False
                    DisplayAreasForTesting(n, Me, outAreas, False, False, False)
                    MeshingDisplayFormShowing = False
                End If

                Return outAreas
            End If

        End Function


        ''' <summary>
        ''' Compacts Areas in place to the entries whose alive flag is set, keeping their order, and
        ''' sets Total to the number kept. J never passes I, so each entry is read before its slot
        ''' can be overwritten. With no survivors, Total becomes 0 and only slot 0 remains. Always
        ''' returns True.
        ''' </summary>
        Friend Function CleanAreas(ByRef Total As Integer, ByRef Areas() As udtSpArea) As Boolean
            Dim I As Integer, J As Integer
            J = 0
            For I = 1 To Total
                If Areas(I).alive Then
                    J += 1
                    Areas(J) = Areas(I).Clone
                End If
            Next
            Total = J
            ReDim Preserve Areas(J)
            Return True
        End Function

        '''' <summary>
        '''' Add Any Points that overlap to make Them equal so there is no
        '''' repeatation of the points or Add the points list that does not repreat including
        '''' other user stress points and other data points
        '''' </summary>
        Friend Function AddPointNumbers(ByRef Total As Integer, ByRef Areas() As udtSpArea) As udtSpPoint()
            Dim I As Integer, J As Integer, K As Integer, TotOr2 As Integer

            ' Renumbers every vertex of Areas against one shared point list: coincident vertices
            ' get the same number n, and their previous number moves to PrevN. The distinct points
            ' are returned 1-based, trimmed to their count.
            TotOr2 = 0
            For I = 1 To Total
                TotOr2 = TotOr2 + Areas(I).TotalPoints
            Next

            Dim Tot As Integer, PointsOutput() As udtSpPoint, NewEdges() As udtSpLine, QuadRegion As QuadRegionForUDTPointLineArea
            Dim Mx() As Double, Mn() As Double
            Tot = 0
            ReDim PointsOutput(0), NewEdges(0)

            ' Initializing the quad region from the areas also yields the bounds Mx and Mn, which
            ' the tree is built from before any point is added.
            Call QuadRegion.Initialize(0, PointsOutput, 0, NewEdges, Total, Areas, Mx, Mn, True)

            QuadRegion.ClearOctRegions()
            QuadRegion.CreateOctTreeAreas(Mx, Mn, True, True)

            For I = 1 To Total
                For J = 1 To Areas(I).TotalPoints
                    Areas(I).Points(J).PrevN = Areas(I).Points(J).n
                    ' The tree overload of AddPointForNumbering returns the number of an existing
                    ' point within LengthTol, or appends a new point.
                    Areas(I).Points(J).n = AddPointForNumbering(Areas(I).Points(J).X, Areas(I).Points(J).Y, Areas(I).Points(J).Z, Tot, PointsOutput, QuadRegion)
                    ' An output point takes the tag of the first vertex with a non-empty tag. Any
                    ' vertex of a COLUMN or WALL area sets it to that area tag, even over an
                    ' earlier tag.
                    If PointsOutput(Areas(I).Points(J).n).Tag = "" AndAlso Areas(I).Points(J).Tag <> "" Then PointsOutput(Areas(I).Points(J).n).Tag = Areas(I).Points(J).Tag
                    If Areas(I).Tag = "COLUMN" OrElse Areas(I).Tag = "WALL" Then PointsOutput(Areas(I).Points(J).n).Tag = Areas(I).Tag
                    PointsOutput(Areas(I).Points(J).n).alive = True
                    ' When several vertices share a point, the output point's PrevN ends up as
                    ' that of the last vertex visited.
                    PointsOutput(Areas(I).Points(J).n).PrevN = Areas(I).Points(J).PrevN
                Next
            Next
            ReDim Preserve PointsOutput(Tot)

            Return PointsOutput

        End Function

        '''' <summary>
        '''' Add points
        '''' </summary>
        Friend Function AddPointForNumbering(ByVal InX As Double, ByVal InY As Double, ByVal inZ As Double, ByRef Tot As Integer, ByRef Pts() As udtSpPoint,
                                             ByRef AOctTree As QuadRegionForUDTPointLineArea) As Integer
            Dim I As Integer, K As Integer
            Dim Pt As udtSpPoint
            Dim tol As Double
            Dim Mx(3) As Double, Mn(3) As Double
            Dim NoP As Integer
            Dim Npts() As Integer

            ' The search box reaches three run mesh sizes on each side in X, Y and Z. For
            ' RunMaxMeshSize 0.5 and a point at (10, 4, 0), it spans X 8.5 to 11.5, Y 2.5 to 5.5
            ' and Z -1.5 to 1.5.
            Mn(1) = InX - RunMaxMeshSize * 3
            Mn(2) = InY - RunMaxMeshSize * 3
            Mn(3) = inZ - RunMaxMeshSize * 3
            Mx(1) = InX + RunMaxMeshSize * 3
            Mx(2) = InY + RunMaxMeshSize * 3
            Mx(3) = inZ + RunMaxMeshSize * 3
            NoP = 0
            ReDim Npts(0)
            Call AOctTree.FindNeighborPoints(Npts, NoP, Mx, Mn)
            For K = 1 To NoP
                I = Npts(K)
                ' Candidates match on X and Y only, each within LengthTol, so points that differ
                ' only in Z share a number.
                If Math.Abs(Pts(I).X - InX) < modMesh.Dimensions.LengthTol AndAlso Math.Abs(Pts(I).Y - InY) < modMesh.Dimensions.LengthTol Then
                    Return I
                End If
            Next
            ' If no neighbor in the box matches, every stored point is scanned linearly as well,
            ' so a match the box search misses is still found.
            For I = 1 To Tot
                If Math.Abs(Pts(I).X - InX) < modMesh.Dimensions.LengthTol AndAlso Math.Abs(Pts(I).Y - InY) < modMesh.Dimensions.LengthTol Then
                    Return I
                End If
            Next
            ' A new point grows Pts by 10000 spare slots at a time rather than one per call. It is
            ' copied into the tree's own point list and registered there, so later lookups find
            ' it.
            Tot = Tot + 1
            If Tot > UBound(Pts) Then ReDim Preserve Pts(10000 + Tot)
            Pts(Tot).X = InX
            Pts(Tot).Y = InY
            Pts(Tot).Z = inZ
            AOctTree.TotalPoints = Tot
            If Tot > UBound(AOctTree.Points) Then ReDim Preserve AOctTree.Points(10000 + Tot)
            AOctTree.Points(Tot) = Pts(Tot).Clone
            AOctTree.Points(Tot).alive = True
            Call AOctTree.AddtoOctRegionUDTPoint(Tot)
            Return Tot
        End Function


        '''' <summary>
        '''' Add points
        '''' </summary>
        Friend Function AddPointForNumbering(ByVal InX As Double, ByVal InY As Double, ByRef Tot As Integer, ByRef Pts() As udtSpPoint) As Integer
            ' Matches on X and Y within LengthTol as the tree version does, but only by a linear
            ' scan over all Tot points. It stores X and Y without Z.
            Dim I As Integer
            Dim Pt As udtSpPoint
            Dim tol As Double
            For I = 1 To Tot
                If Math.Abs(Pts(I).X - InX) < modMesh.Dimensions.LengthTol AndAlso Math.Abs(Pts(I).Y - InY) < modMesh.Dimensions.LengthTol Then
                    Return I
                End If
            Next
            Tot = Tot + 1
            If Tot > UBound(Pts) Then ReDim Preserve Pts(10000 + Tot)
            Pts(Tot).X = InX
            Pts(Tot).Y = InY
            Return Tot
        End Function

    End Structure

End Module
