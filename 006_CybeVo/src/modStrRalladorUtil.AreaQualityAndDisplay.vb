' Provides shape-quality measures, geometry helpers for splitting a polygonal udtSpArea, and test
' display routines. All of it works on the structure's 1-based Points array of TotalPoints
' vertices, treated as a closed cycle where the last point links back to the first. InnerAngles
' and EdgeLengths produce per-vertex arrays that Skewness, AspectRatio and AngleQuality reduce to
' single scores. FindSuitablePointToDivdeArea tries chords from one vertex: FindNewAngles gives
' the angles of the sub-polygon cut off by a chord, and FindSuitablePointIntersectionCheck accepts
' the chord only if its midpoint is inside and it crosses no other edge. The display routines pack
' points, lines and areas into 1-based Type_Node, Type_BoundLoop and Type_Element arrays and pass
' them to DisplayInformationByForm.
Option Strict Off
Option Explicit On

Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil

    Partial Friend Structure udtSpArea
        Implements ZENLELIX.ZenvoTia.IFileIO

        ''' <summary>
        ''' Returns True when every point off the X axis has a mirror partner: another point with
        ''' the same X and the negated Y, within a tenth of LengthTol. Every pair is compared, so
        ''' the cost is quadratic in totPts. For example, (1,2), (1,-2) and (3,0) give True, while
        ''' (1,2) and (1,-1.9) give False.
        ''' </summary>
        Private Function CheckSymmetryAboutXAxis(ByVal totPts As Integer, ByVal Pts() As modStrRalladorUtil.udtSpPoint) As Boolean
            For i As Integer = 1 To totPts
                Dim X As Double = Pts(i).X
                Dim Y As Double = Pts(i).Y
                ' Points lying on the axis, within the tolerance, are their own mirror image and
                ' need no partner.
                If (Math.Abs(Y) > (modMesh.Dimensions.LengthTol / 10)) Then
                    Dim bfound = False
                    For j As Integer = 1 To totPts
                        If i <> j Then
                            Dim x1 As Double = Pts(j).X
                            ' Negating the candidate's Y and comparing it with the point's Y is
                            ' the same as testing whether j is the reflection of i.
                            Dim y1 As Double = -Pts(j).Y
                            If ((Math.Abs(X - x1) < (modMesh.Dimensions.LengthTol / 10)) AndAlso (Math.Abs(Y - y1) < (modMesh.Dimensions.LengthTol / 10))) Then
                                bfound = True
                                Exit For
                            End If
                        End If
                    Next
                    If Not bfound Then
                        Return False
                    End If
                End If
            Next
            ' With totPts of zero, or with all points on the axis, nothing fails the test, so the
            ' result is True.
            Return True
        End Function

        ''' <summary>
        ''' Measures how far the extreme inner angles stray from a right angle, scaled to 0..1 by
        ''' dividing by 90 degrees. InAngles must be in radians and 1-based, with at least
        ''' TotalPoints used entries, because the loop counts from this area's TotalPoints rather
        ''' than from the array's length.
        ''' </summary>
        Friend Function Skewness(ByVal InAngles() As Double) As Double
            Dim maxw As Double
            Dim maxq As Double
            Dim minq As Double

            For i As Integer = 1 To TotalPoints
                If (i = 1) Then
                    minq = InAngles(i)
                    maxq = InAngles(i)
                Else
                    If (InAngles(i) > maxq) Then
                        maxq = InAngles(i)
                    End If
                    If (InAngles(i) < minq) Then
                        minq = InAngles(i)
                    End If
                End If
            Next

            ' The extremes are converted to degrees only after the scan, so the comparisons above
            ' work in radians.
            minq = minq * 180 / Math.PI
            maxq = maxq * 180 / Math.PI

            ' Example: angles of 60 and 120 degrees give max(30/90, 30/90) = 0.333. A polygon made
            ' only of right angles gives 0, and an angle of 0 or 180 degrees gives 1.
            maxw = Math.Max(((Math.Abs(maxq - 90)) / 90), ((Math.Abs(90 - minq)) / 90))

            Return maxw
        End Function

        ''' <summary>
        ''' Returns an edge-length ratio of at least 1 for well-formed input, taking lengths from
        ''' EdgeLengths. Four-point areas use a fixed pair of ratios, and every other area uses the
        ''' longest edge divided by the shortest.
        ''' </summary>
        Friend Function AspectRatio(ByVal Inlengths() As Double) As Double
            Dim Maxs As Double
            Dim Mins As Double
            Dim MaxSValue As Double

            ' Each ratio is inverted when it is below 1, so the direction of the division does not
            ' matter. Example: lengths 2, 1, 2, 1 give s13 = 2/1 = 2 and s24 = 1/1 = 1, so the
            ' result is 2.
            If (Me.TotalPoints = 4) Then
                Dim s13 = Inlengths(1) / Inlengths(2)
                Dim s24 = Inlengths(2) / Inlengths(4)
                If (s13 < 1) Then
                    s13 = 1 / s13
                End If
                If s24 < 1 Then
                    s24 = 1 / s24
                End If

                MaxSValue = Math.Max(s13, s24)
            Else
                For i As Integer = 1 To TotalPoints
                    If (i = 1) Then
                        Maxs = Inlengths(i)
                        Mins = Inlengths(i)
                    Else
                        If (Inlengths(i) > Maxs) Then
                            Maxs = Inlengths(i)
                        End If

                        If (Inlengths(i) < Mins) Then
                            Mins = Inlengths(i)
                        End If
                    End If
                Next
                ' Example: lengths 3, 4, 5 give 5/3 = 1.667. A zero-length edge makes Mins zero,
                ' and Double division then yields Infinity (or NaN for 0/0) rather than raising an
                ' error.
                MaxSValue = Maxs / Mins
            End If

            Return MaxSValue
        End Function

        ''' <summary>
        ''' Scores how far the corners found by FindCorners deviate from 90 degrees. The result is
        ''' the mean absolute deviation divided by 90, so 0 means all counted corners are right
        ''' angles.
        ''' </summary>
        Friend Function AngleQuality(ByVal InAngleInDegrees() As Double, Optional ByVal Relax As Boolean = False) As Double
            Dim Angles(0) As Double
            ReDim Angles(Me.TotalPoints)
            For i As Integer = 1 To Me.TotalPoints
                ' FindCorners is given radians, but the scoring below reads the original degree
                ' values through the returned corner indices.
                Angles(i) = InAngleInDegrees(i) / 180 * Math.PI
            Next

            ' Find corner points.

            Dim corners() As Integer
            Dim totalcorners As Integer

            corners = FindCorners(Angles, totalcorners, False)

            ' When FindCorners reports no corners, the score is 0, the same as a perfect result.
            If (totalcorners = 0) Then
                Return 0
            End If

            Dim totalqual, averageQual As Double
            totalqual = 0
            averageQual = 0
            Dim numCorners As Integer
            numCorners = 0

            For i As Integer = 1 To totalcorners
                ' Corners within 7 degrees of straight are left out of both the sum and the count,
                ' so nearly collinear vertices do not worsen the score.
                If (Math.Abs(180 - InAngleInDegrees(corners(i))) < 7) Then
                Else
                    Dim angdiff = Math.Abs(90 - InAngleInDegrees(corners(i)))

                    totalqual += angdiff
                    numCorners += 1
                End If
            Next
            If (numCorners > 0) Then
                averageQual = totalqual / numCorners
            End If

            ' Example: corners at 90, 120 and 178 degrees drop the 178, leaving (0 + 30) / 2 = 15,
            ' and 15 / 90 = 0.167. If every corner is near straight, averageQual stays 0.
            Return averageQual / 90
        End Function

        ''' <summary>
        ''' Returns the angle at each vertex as measured by d_angle, in radians unless InDegrees is
        ''' True. The result is 1-based, and index 0 is left at zero.
        ''' </summary>
        Friend Function InnerAngles(Optional ByVal InDegrees As Boolean = False) As Double()
            Dim ang() As Double
            ReDim ang(Me.TotalPoints)

            For i As Integer = 1 To Me.TotalPoints
                Dim x1, y1, xc, YC, x2, y2 As Double
                ' The cycle wraps: vertex 1 uses the last point as its previous neighbour, and the
                ' last vertex uses point 1 as its next neighbour.
                If i = 1 Then
                    x1 = Me.Points(Me.TotalPoints).x
                    y1 = Me.Points(Me.TotalPoints).y
                Else
                    x1 = Me.Points(i - 1).x
                    y1 = Me.Points(i - 1).y
                End If
                xc = Me.Points(i).x
                YC = Me.Points(i).y

                If i = Me.TotalPoints Then
                    x2 = Me.Points(1).x
                    y2 = Me.Points(1).y
                Else
                    x2 = Me.Points(i + 1).x
                    y2 = Me.Points(i + 1).y
                End If

                ' d_angle receives the corner first, then the next neighbour, then the previous
                ' one; the angle depends on that argument order.
                ang(i) = d_angle(xc, YC, x2, y2, x1, y1)
                If (InDegrees) Then
                    ang(i) = ang(i) * 180 / Math.PI
                End If
            Next

            Return ang
        End Function

        ''' <summary>
        ''' Edge i runs from point i to point i + 1, and the last edge closes the loop back to point
        ''' 1, so there are as many edges as points. The result is 1-based.
        ''' </summary>
        Friend Function EdgeLengths() As Double()
            Dim elengths() As Double

            ReDim elengths(Me.TotalPoints)

            For i As Integer = 1 To Me.TotalPoints
                Dim xi As Double = Me.Points(i).x
                Dim yi As Double = Me.Points(i).y
                Dim xj, yj As Double

                If (i = Me.TotalPoints) Then
                    xj = Me.Points(1).x
                    yj = Me.Points(1).y
                Else
                    xj = Me.Points(i + 1).x
                    yj = Me.Points(i + 1).y
                End If

                elengths(i) = Math.Sqrt((Math.Pow((xi - xj), 2.0#)) + (Math.Pow((yi - yj), 2.0#)))
            Next

            Return elengths
        End Function

        ''' <summary>
        ''' Same lengths as the parameterless overload, and also reports through MaxEdgeNumber the
        ''' index of the longest edge. MaxEdgeNumber is 0 when the area has no points.
        ''' </summary>
        Friend Function EdgeLengths(ByRef MaxEdgeNumber As Integer) As Double()
            Dim elengths() As Double

            ReDim elengths(Me.TotalPoints)

            MaxEdgeNumber = 0
            For i As Integer = 1 To Me.TotalPoints
                Dim xi As Double = Me.Points(i).x
                Dim yi As Double = Me.Points(i).y
                Dim xj, yj As Double

                If (i = Me.TotalPoints) Then
                    xj = Me.Points(1).x
                    yj = Me.Points(1).y
                Else
                    xj = Me.Points(i + 1).x
                    yj = Me.Points(i + 1).y
                End If

                elengths(i) = Math.Sqrt((Math.Pow((xi - xj), 2.0#)) + (Math.Pow((yi - yj), 2.0#)))
                If (i = 1) Then
                    MaxEdgeNumber = 1
                Else
                    ' The strict comparison keeps the earlier edge on ties. For example, lengths
                    ' 3, 5, 5 give MaxEdgeNumber 2.
                    If (elengths(MaxEdgeNumber) < elengths(i)) Then
                        MaxEdgeNumber = i
                    End If
                End If
            Next

            Return elengths
        End Function

        ''' <summary>
        ''' Returns the shortest perpendicular distance from point PointID to any edge that does not
        ''' touch it. Only edges whose perpendicular foot lands strictly inside the edge are
        ''' counted.
        ''' </summary>
        Friend Function PointMinimumDistance(ByVal PointID As Integer) As Double
            If (TotalPoints < 3) Then Return 0
            Dim distfromlines As Double = 0.0#
            Dim lfound As Boolean = False
            Dim X As Double = Me.Points(PointID).X
            Dim Y As Double = Me.Points(PointID).Y

            For i As Integer = 1 To TotalPoints
                Dim j = i
                Dim k = i + 1
                If k > TotalPoints Then
                    k = 1
                End If

                ' Edges with either end at PointID are skipped, because the point lies on them and
                ' its distance to them is zero.
                If (j <> PointID) AndAlso (k <> PointID) Then
                    Dim xj1 As Double = Me.Points(j).X
                    Dim yj1 As Double = Me.Points(j).Y
                    Dim xj2 As Double = Me.Points(k).X
                    Dim yj2 As Double = Me.Points(k).Y
                    Dim xk As Double
                    Dim yk As Double
                    If (GetPerpendicularLineBetweenPointAndLine(xj1, yj1, xj2, yj2, X, Y, xk, yk)) Then
                        Dim d1 As Double = Math.Sqrt(((xj2 - xj1) ^ 2) + ((yj2 - yj1) ^ 2))
                        Dim d2 As Double = Math.Sqrt(((xj1 - xk) ^ 2) + ((yj1 - yk) ^ 2))
                        Dim d3 As Double = Math.Sqrt(((xj2 - xk) ^ 2) + ((yj2 - yk) ^ 2))
                        ' The foot must lie more than LengthTol from both ends, and no farther
                        ' from either end than the edge is long. This rejects feet that fall at a
                        ' vertex or beyond the segment.
                        If d2 <= modMesh.Dimensions.LengthTol Then Continue For
                        If d3 <= modMesh.Dimensions.LengthTol Then Continue For
                        If d2 > d1 Then Continue For
                        If d3 > d1 Then Continue For
                        Dim dd = Math.Sqrt(((X - xk) ^ 2) + ((Y - yk) ^ 2))
                        If lfound Then
                            If distfromlines > dd Then
                                distfromlines = dd
                            End If
                        Else
                            lfound = True
                            distfromlines = dd
                        End If
                    End If
                End If
            Next
            ' Returns 0 both for areas with fewer than 3 points and when no edge qualifies, so a
            ' caller cannot tell those cases from a true zero distance.
            Return distfromlines
        End Function

        Friend Function GetPerpendicularLineBetweenPointAndLine(ByRef XI As Double, ByRef YI As Double,
                                                                ByRef xj As Double, ByRef yj As Double,
                                                                ByRef x As Double, ByRef y As Double,
                                                                ByRef XK As Double, ByRef YK As Double) As Boolean


            ' find the smallest line between I,J and X,Y and find the point belonging to that line
            ' also belonging to the perpendicular
            Dim distIJ As Double = DistanceBetweenLineAndPoint(XI, YI, xj, yj, x, y)
            ' A point exactly on the line has no perpendicular, so the call fails and callers such
            ' as PointMinimumDistance skip that edge.
            If (distIJ = 0) Then Return False

            Dim shortestdist As Double
            Dim dist_pij As Double = System.Math.Sqrt(System.Math.Pow(xj - XI, 2.0#) + System.Math.Pow(yj - YI, 2.0#))
            Dim dist_pp As Double = System.Math.Sqrt(System.Math.Pow(x - XI, 2.0#) + System.Math.Pow(y - YI, 2.0#))
            Dim dist_pj As Double = System.Math.Sqrt(System.Math.Pow(xj - x, 2.0#) + System.Math.Pow(yj - y, 2.0#))
            Dim x1, y1, x2, y2 As Double
            ' If distIJ is taken as the perpendicular distance, Pythagoras gives shortestdist as
            ' the distance along the line from the chosen endpoint to the foot. Starting from the
            ' endpoint farther from the point means the foot always lies in the direction of the
            ' nearer endpoint, so the offset can be applied with a positive sign.
            If dist_pp > dist_pj Then
                shortestdist = System.Math.Sqrt(Math.Abs(System.Math.Pow(dist_pp, 2.0#) - System.Math.Pow(distIJ, 2.0#)))
                x1 = XI
                y1 = YI
                x2 = xj
                y2 = yj
            Else
                shortestdist = System.Math.Sqrt(Math.Abs(System.Math.Pow(dist_pj, 2.0#) - System.Math.Pow(distIJ, 2.0#)))
                x1 = xj
                y1 = yj
                x2 = XI
                y2 = YI
            End If

            If dist_pij = 0 Then
                XK = XI
                YK = YI
                Return False
            Else
                XK = x1 + (x2 - x1) * shortestdist / dist_pij
                YK = y1 + (y2 - y1) * shortestdist / dist_pij
                Return True
            End If
        End Function

        ''' <summary>
        ''' Returns, for each vertex, its clearance from non-adjacent edges as computed by
        ''' PointMinimumDistance. Entries use the same 1-based indexing as Points.
        ''' </summary>
        Friend Function DistanceFromOtherLine() As Double()
            Dim elengths() As Double

            ReDim elengths(Me.TotalPoints)
            Dim shortestdist As Double


            For i As Integer = 1 To Me.TotalPoints
                shortestdist = PointMinimumDistance(i)

                elengths(i) = shortestdist
            Next

            Return elengths
        End Function

        ''' <summary>
        ''' Returns the area of the sub-polygon made by walking forward from Pt1 to Pt2, with the
        ''' chord from Pt2 back to Pt1 closing it. The value comes from CalculateAreaForChecking and
        ''' is made non-negative with Abs.
        ''' </summary>
        Friend Function FindAreaBetweenPoints(ByVal Pt1 As Integer, ByVal Pt2 As Integer) As Double
            Dim iedges As Integer
            iedges = 1

            Dim j As Integer
            j = Pt1

            Dim x(), y() As Double

            ReDim x(Me.TotalPoints)
            ReDim y(Me.TotalPoints)

            x(iedges) = Me.Points(j).X
            y(iedges) = Me.Points(j).Y

            ' Example with 6 points, Pt1 = 5 and Pt2 = 2: the walk visits 5, 6, 1, 2, so iedges =
            ' 4. The walk also stops once TotalPoints vertices are collected, so Pt1 = Pt2 covers
            ' the whole polygon.
            Do
                iedges = iedges + 1
                j = j + 1
                If j > Me.TotalPoints Then j = 1
                x(iedges) = Me.Points(j).X
                y(iedges) = Me.Points(j).Y
            Loop Until (j = Pt2) Or (iedges = Me.TotalPoints)

            ' When Pt2 directly follows Pt1, only two vertices are collected and there is no area
            ' to measure.
            If iedges <= 2 Then
                Return 0
            End If

            ReDim Preserve x(iedges)
            ReDim Preserve y(iedges)

            Dim care As Double
            care = CalculateAreaForChecking(x, y)

            Return System.Math.Abs(care)
        End Function

        ''' <summary>
        ''' Walks forward from StartPt to EndPoint in the same way as FindAreaBetweenPoints and
        ''' returns the inner angles, in radians, of the sub-polygon closed by the chord. It returns
        ''' a one-element array whose upper bound is 0 when there is no proper sub-polygon.
        ''' </summary>
        Friend Function FindNewAngles(ByVal StartPt As Integer, ByVal EndPoint As Integer) As Double()
            Dim ang(0) As Double

            Dim iedges As Integer
            iedges = 1

            Dim j As Integer
            j = StartPt

            Dim x(), y() As Double

            ReDim x(Me.TotalPoints)
            ReDim y(Me.TotalPoints)

            x(iedges) = Me.Points(j).X
            y(iedges) = Me.Points(j).Y

            Do
                iedges = iedges + 1
                j = j + 1
                If j > Me.TotalPoints Then j = 1
                x(iedges) = Me.Points(j).X
                y(iedges) = Me.Points(j).Y
            Loop Until (j = EndPoint) Or (iedges = Me.TotalPoints)

            ' Fewer than three vertices cannot form a polygon.
            If iedges <= 2 Then
                Return ang
            End If

            ' A walk that collected every vertex is the whole area, not a piece of it.
            If iedges = Me.TotalPoints Then Return ang

            ReDim Preserve x(iedges)
            ReDim Preserve y(iedges)

            Dim care As Double
            care = CalculateArea(x, y)
            ' If the piece's area matches GeometryArea within LengthTol, the chord splits off
            ' nothing, so no angles are returned.
            If Math.Abs(Math.Abs(care) - Me.GeometryArea) < modMesh.Dimensions.LengthTol Then
                Return ang
            End If

            ' The vertices are copied into a temporary area so that InnerAngles can run on the
            ' piece with its own wrap-around.
            Dim tempArea As udtSpArea
            tempArea.TotalPoints = iedges
            ReDim tempArea.Points(iedges)

            For kj As Integer = 1 To iedges
                tempArea.Points(kj).X = x(kj)
                tempArea.Points(kj).Y = y(kj)
            Next

            ang = tempArea.InnerAngles()

            Return ang
        End Function

        ''' <summary>
        ''' Accepts the chord between PointIndex and i1 only if its midpoint lies inside a clone of
        ''' this area and the chord crosses no other edge.
        ''' </summary>
        Friend Function FindSuitablePointIntersectionCheck(ByVal PointIndex As Integer, ByVal i1 As Integer) As Boolean

            Dim i, j, k As Integer

            Dim x1, y1, x2, y2, xm, ym As Double

            x1 = Me.Points(PointIndex).X
            y1 = Me.Points(PointIndex).Y

            x2 = Me.Points(i1).X
            y2 = Me.Points(i1).Y

            xm = (x1 + x2) / 2.0#
            ym = (y1 + y2) / 2.0#

            Dim XP As udtSpPoint
            XP.Initialize()

            XP.X = xm
            XP.Y = ym

            ' InsidePath gets a clone, so this area's own Points are passed to it separately from
            ' Me.
            If InsidePath(Me.Clone(), XP, False) Then
                If CheckNoIntersectionWithOtherLines(PointIndex, i1) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Searches for a vertex to join to PointIndex so that the piece cut off has at least four
        ''' vertices and every angle is close to 90, 180 or 270 degrees. Forward candidates are
        ''' tried first, then backward ones. Returns 0 when none qualifies.
        ''' </summary>
        Friend Function FindSuitablePointToDivdeArea(ByVal PointIndex As Integer, ByVal Angles() As Double) As Integer

            FindSuitablePointToDivdeArea = 0
            Dim i1 As Integer
            Dim bfound As Boolean

            Dim x1, y1 As Double

            x1 = Me.Points(PointIndex).X
            y1 = Me.Points(PointIndex).Y

            ' Forward candidates form the piece PointIndex, PointIndex + 1, ..., j1.
            For j1 As Integer = PointIndex + 1 To Me.TotalPoints
                Dim ang() As Double
                ang = FindNewAngles(PointIndex, j1)
                Dim iu As Integer
                iu = UBound(ang)
                ' An upper bound above 3 means at least four angles; the one-element empty result
                ' has upper bound 0 and is skipped.
                If (iu > 3) Then
                    bfound = True
                    For i As Integer = 1 To iu
                        ' Each angle must be within 1 degree of 90, 180 or 270, so the piece has
                        ' only axis-aligned corners or straight runs.
                        If (Math.Abs((ang(i) * 180 / Math.PI) - 90) < 1) OrElse
                            (Math.Abs((ang(i) * 180 / Math.PI) - 180) < 1) OrElse
                            (Math.Abs((ang(i) * 180 / Math.PI) - 270) < 1) Then
                        Else
                            bfound = False
                            Exit For
                        End If
                    Next
                    If (bfound) Then
                        If (FindSuitablePointIntersectionCheck(PointIndex, j1)) Then

                            ' End with an angle of 180 to avoid sharp black-white chequer board
                            ' corners with undetermined normal

                            If j1 < Me.TotalPoints Then
                                ' Extending the piece by one vertex shows whether the next vertex
                                ' would sit at a straight angle. If it would, this j1 is passed
                                ' over so that a later j1 is tried.
                                ang = FindNewAngles(PointIndex, j1 + 1)
                                iu = UBound(ang)
                                ' If the extended walk yields the empty one-element result, ang(0)
                                ' is 0 degrees, so the candidate is not skipped.
                                If Math.Abs((ang(iu) * 180 / Math.PI) - 180) < 1 Then
                                    Continue For
                                End If
                            End If

                            ' The first forward candidate that passes the angle, chord and
                            ' extension checks wins.
                            FindSuitablePointToDivdeArea = j1
                            Return FindSuitablePointToDivdeArea
                        End If
                    End If
                End If
            Next
            ' Backward candidates form the piece j1, ..., PointIndex, walking down to index 1
            ' without wrapping.
            For j1 As Integer = PointIndex - 1 To 1 Step -1
                Dim ang() As Double = FindNewAngles(j1, PointIndex)
                Dim iu = UBound(ang)
                If (iu > 3) Then
                    bfound = True
                    For i As Integer = 1 To iu
                        If (Math.Abs((ang(i) * 180 / Math.PI) - 90) < 1) OrElse
                            (Math.Abs((ang(i) * 180 / Math.PI) - 180) < 1) OrElse
                            (Math.Abs((ang(i) * 180 / Math.PI) - 270) < 1) Then
                        Else
                            bfound = False
                            Exit For
                        End If
                    Next
                    If (bfound) Then
                        If FindSuitablePointIntersectionCheck(PointIndex, j1) Then

                            ' End with an angle of 180 to avoid sharp black-white chequer board
                            ' corners with undetermined normal

                            If j1 > 1 Then
                                ang = FindNewAngles(j1 - 1, PointIndex)
                                iu = UBound(ang)
                                ' Here the straight-angle test looks at the first angle of the
                                ' piece extended by j1 - 1, and the explicit iu > 0 guard skips
                                ' the empty result.
                                If iu > 0 AndAlso Math.Abs((ang(1) * 180 / Math.PI) - 180) < 1 Then
                                    Continue For
                                End If
                            End If

                            FindSuitablePointToDivdeArea = j1
                            Return FindSuitablePointToDivdeArea
                        End If
                    End If
                End If
            Next

            ' Reached only when no candidate in either direction passed, so the result is still 0.
            Return FindSuitablePointToDivdeArea
        End Function

        ''' <summary>
        ''' Returns True when the segment between the two given points crosses no polygon edge in
        ''' the interior of both. It returns False on the first crossing found.
        ''' </summary>
        Friend Function CheckNoIntersectionWithOtherLines(ByVal PointIndex1 As Integer, ByVal PointIndex2 As Integer) As Boolean

            Dim i, j, k As Integer

            Dim x1, y1, x2, y2, x3, y3, x4, y4, tu, tv As Double

            x1 = Me.Points(PointIndex1).X
            y1 = Me.Points(PointIndex1).Y

            x2 = Me.Points(PointIndex2).X
            y2 = Me.Points(PointIndex2).Y

            Dim bfound As Boolean = False
            For j = 1 To Me.TotalPoints
                i = j
                k = j + 1
                If k > Me.TotalPoints Then k = 1

                ' Edges with either end at PointIndex1 are left out of the test.
                If (i <> PointIndex1) AndAlso (i <> PointIndex1) AndAlso
                    (k <> PointIndex1) AndAlso (k <> PointIndex1) Then
                    x3 = Me.Points(i).X
                    y3 = Me.Points(i).Y
                    x4 = Me.Points(k).X
                    y4 = Me.Points(k).Y

                    If (FindIntersectionPoint(x1, y1, x2, y2, x3, y3, x4, y4, tu, tv, False)) Then
                        ' Only strictly interior values of tu and tv count. Contact exactly at an
                        ' edge's end (0 or 1) does not count as a crossing.
                        If (tu > 0) AndAlso (tu < 1) AndAlso
                            (tv > 0) AndAlso (tv < 1) Then
                            bfound = True
                            Exit For
                        End If
                    End If
                End If
            Next

            If (bfound = False) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Builds a display of a base area plus candidate areas. The base area and every candidate
        ''' with more than 4 points become boundary loops. Triangles and quads become four-node
        ''' elements. All node numbers are 1-based and consecutive: base points first, then loop
        ''' points, then element corners.
        ''' </summary>
        Friend Sub DisplayAreasForTesting(ByVal n As Integer, ByVal barea As udtSpArea, ByVal cans() As udtSpArea,
                                           Optional ByVal Fill As Boolean = False,
                                            Optional ByVal ShowElementNumber As Boolean = False,
                                            Optional ByVal UsePointNumber As Boolean = False)
            Dim k, m, m1, iglines As Integer

            Dim loopnum As Integer
            loopnum = UBound(cans)
            Dim total1 As Integer
            total1 = 1
            Dim totalpts As Integer
            totalpts = barea.TotalPoints
            ' The first pass sizes the arrays. total1 counts loops, starting at 1 for the base
            ' area, and k counts small candidates, each reserving four nodes.
            For i As Integer = 1 To loopnum
                If cans(i).TotalPoints > 4 Then
                    total1 += 1
                    totalpts = totalpts + cans(i).TotalPoints
                Else
                    k = k + 1
                End If
            Next
            ' Example: a 5-point base with candidates of 6, 4 and 3 points gives totalpts = 11, k
            ' = 2 and 19 nodes. Nodes 1-5 are the base, 6-11 the big loop, 12-15 the quad and
            ' 16-19 the triangle.
            Dim n_local(totalpts + k * 4) As Type_Node

            Dim LoopNodes(total1) As Type_BoundLoop

            total1 = 1
            LoopNodes(total1).i_loop_nodes = barea.TotalPoints
            ReDim LoopNodes(total1).loop_nodes(barea.TotalPoints)
            For j As Integer = 1 To barea.TotalPoints
                n_local(j).x = barea.Points(j).X
                n_local(j).y = barea.Points(j).Y
                LoopNodes(total1).loop_nodes(j) = j 'in meshing routines it must start from 1 and count after that

                Dim stName As String = " " & j
                If UsePointNumber Then
                    stName = " " & barea.Points(j).n
                End If

                n_local(j).name = stName.ToCharArray
                If Not barea.Points(j).Tag Is Nothing Then
                    ' A base point is fixed unless its Tag is "FREE" or empty. A Nothing Tag
                    ' leaves the node's default.
                    n_local(j).must_not_be_moved = (barea.Points(j).Tag <> "FREE" AndAlso barea.Points(j).Tag <> "")
                End If

            Next
            ' Candidate loop nodes continue numbering after the base points, so loop_nodes refers
            ' to positions in n_local.
            iglines = barea.TotalPoints
            For i As Integer = 1 To loopnum
                If cans(i).TotalPoints > 4 Then
                    total1 += 1
                    LoopNodes(total1).i_loop_nodes = cans(i).TotalPoints
                    ReDim LoopNodes(total1).loop_nodes(cans(i).TotalPoints)
                    For j As Integer = 1 To cans(i).TotalPoints
                        iglines = iglines + 1
                        n_local(iglines).x = cans(i).Points(j).X
                        n_local(iglines).y = cans(i).Points(j).Y
                        LoopNodes(total1).loop_nodes(j) = iglines
                        Dim stName As String = " " + iglines.ToString
                        If UsePointNumber Then
                            stName = " " + cans(i).Points(j).n.ToString
                        End If

                        n_local(iglines).name = stName.ToCharArray
                    Next
                End If
            Next

            Dim k1(k) As Type_Element
            Dim total As Integer
            total = iglines
            k = 0
            ' The second pass recounts k over triangles and quads only, filling elements after the
            ' loop nodes.
            For i As Integer = 1 To UBound(cans)
                If cans(i).TotalPoints = 4 OrElse
                    cans(i).TotalPoints = 3 Then
                    k = k + 1
                    total = total + 1
                    n_local(total).x = cans(i).Points(1).X
                    n_local(total).y = cans(i).Points(1).Y
                    Dim stName As String = " " + total.ToString
                    If UsePointNumber Then
                        stName = " " + cans(i).Points(1).n.ToString
                    End If
                    n_local(total).name = stName.ToCharArray

                    total = total + 1
                    n_local(total).x = cans(i).Points(2).X
                    n_local(total).y = cans(i).Points(2).Y
                    stName = " " + total.ToString
                    If UsePointNumber Then
                        stName = " " + cans(i).Points(2).n.ToString
                    End If

                    n_local(total).name = stName.ToCharArray

                    total = total + 1
                    n_local(total).x = cans(i).Points(3).X
                    n_local(total).y = cans(i).Points(3).Y
                    stName = " " + total.ToString
                    If UsePointNumber Then
                        stName = " " + cans(i).Points(3).n.ToString
                    End If

                    n_local(total).name = stName.ToCharArray

                    total = total + 1

                    stName = " " + total.ToString
                    ' A triangle's fourth node repeats its first point, so every element has four
                    ' node numbers.
                    If cans(i).TotalPoints = 3 Then
                        n_local(total).x = cans(i).Points(1).X
                        n_local(total).y = cans(i).Points(1).Y
                        If UsePointNumber Then
                            stName = " " + cans(i).Points(1).n.ToString
                        End If
                    Else
                        n_local(total).x = cans(i).Points(4).X
                        n_local(total).y = cans(i).Points(4).Y
                        If UsePointNumber Then
                            stName = " " + cans(i).Points(4).n.ToString
                        End If
                    End If

                    n_local(total).name = stName.ToCharArray

                    k1(k).node1 = total - 3
                    k1(k).node2 = total - 2
                    k1(k).node3 = total - 1
                    k1(k).node4 = total - 0

                    ' Elements are labelled with the candidate's n when it is positive, and are
                    ' otherwise left unnamed.
                    If (cans(i).n > 0) Then
                        k1(k).Name = CStr(cans(i).n)
                    Else
                        k1(k).Name = ""
                    End If
                End If
            Next

            ' total is the last node number written. The test number n becomes the caption.
            DisplayInformationByForm(total, k, total1, n_local, k1, CStr(n), LoopNodes, False, False, Fill, ShowElementNumber, UsePointNumber)

        End Sub

        ''' <summary>
        ''' Shows lines as two-node loops and areas as closed loops over a shared point list. Lines
        ''' and areas give node numbers through each point's n, so n must equal the point's position
        ''' in inpoints.
        ''' </summary>
        Friend Sub DisplayLinesAreas(ByVal InAreas() As udtSpArea, ByVal inLines() As udtSpLine, ByVal inpoints() As udtSpPoint,
                                   ByVal caption As String, Optional ByVal Filled As Boolean = False)
            ' Does nothing unless the meshing display form is showing.
            If (Not MeshingDisplayFormShowing) Then Return
            Dim iu1 As Integer
            iu1 = UBound(InAreas)
            Dim iulines As Integer
            iulines = UBound(inLines)
            Dim illines As Integer
            illines = UBound(inpoints)
            Dim total1 As Integer
            total1 = iulines

            Dim num_elements As Integer
            num_elements = iu1

            Dim k As Integer
            k = 0
            Dim n_local(illines) As Type_Node


            Dim k1(k) As Type_Element

            Dim LoopNodes(total1 + iu1) As Type_BoundLoop

            For i As Integer = 1 To illines
                With n_local(i)
                    .x = inpoints(i).X
                    .y = inpoints(i).Y
                    Dim stname As String
                    stname = " " & i
                    .name = stname.ToCharArray
                    ' Every point is marked fixed unless its Tag, compared without case, is
                    ' "FREE".
                    .must_not_be_moved = (UCase(inpoints(i).Tag) <> "FREE")
                End With
            Next
            For i As Integer = 1 To total1
                With LoopNodes(i)
                    .i_loop_nodes = 2
                    ReDim .loop_nodes(2)
                    ' Line loops take indices 1 to total1, and area loops follow from total1 + 1,
                    ' which is why LoopNodes is sized total1 + iu1.
                    .loop_nodes(1) = inLines(i).pt1.n
                    .loop_nodes(2) = inLines(i).Pt2.n
                End With
            Next
            For i As Integer = 1 To iu1
                ' Area loops are offset by the line count, so each area's loop comes after all the
                ' line loops.
                With LoopNodes(total1 + i)
                    .i_loop_nodes = InAreas(i).TotalPoints
                    ReDim .loop_nodes(.i_loop_nodes)
                    For j As Integer = 1 To .i_loop_nodes
                        .loop_nodes(j) = InAreas(i).Points(j).n
                    Next
                End With
            Next

            DisplayInformationByForm(illines, k, total1 + num_elements, n_local, k1, caption, LoopNodes, Filled, True, False, False, False)

        End Sub

        ''' <summary>
        ''' Shows lines on their own. Each line gets two fresh nodes, both named with the line's
        ''' index, so endpoints shared between lines appear as separate nodes.
        ''' </summary>
        Friend Sub DisplayLines(ByVal inLines() As udtSpLine, ByVal caption As String)
            Dim iulines As Integer
            iulines = UBound(inLines)

            Dim illines As Integer
            illines = iulines * 2
            Dim total1 As Integer
            total1 = iulines

            Dim num_elements As Integer
            num_elements = 0

            Dim k As Integer
            k = 0
            Dim n_local(illines) As Type_Node


            Dim k1(k) As Type_Element

            Dim LoopNodes(total1) As Type_BoundLoop

            illines = 0
            For i As Integer = 1 To total1
                illines += 1
                With n_local(illines)
                    .x = inLines(i).pt1.X
                    .y = inLines(i).pt1.Y
                    Dim stname As String
                    stname = " " & i
                    .name = stname.ToCharArray
                End With
                illines += 1
                With n_local(illines)
                    .x = inLines(i).Pt2.X
                    .y = inLines(i).Pt2.Y
                    Dim stname As String
                    stname = " " & i
                    .name = stname.ToCharArray
                End With
            Next
            illines = 0
            ' The counter restarts so each loop pairs the two nodes written for its line, and it
            ' ends at twice the line count, which is passed as the node count.
            For i As Integer = 1 To total1
                With LoopNodes(i)
                    .i_loop_nodes = 2
                    ReDim .loop_nodes(2)
                    illines = illines + 1
                    .loop_nodes(1) = illines
                    illines = illines + 1
                    .loop_nodes(2) = illines
                End With
            Next

            DisplayInformationByForm(illines, k, total1, n_local, k1, caption, LoopNodes, False, False, False, False, False)

        End Sub

        ''' <summary>
        ''' Shows lines over a shared point list. Each line's pt1.n and Pt2.n are used directly as
        ''' node numbers. Unlike DisplayLinesAreas, it sets no fixed flags, draws no areas and does
        ''' not check whether the form is showing.
        ''' </summary>
        Friend Sub DisplayLines(ByVal inLines() As udtSpLine, ByVal inpoints() As udtSpPoint,
                                   ByVal caption As String)
            Dim iulines As Integer
            iulines = UBound(inLines)
            Dim illines As Integer
            illines = UBound(inpoints)
            Dim total1 As Integer
            total1 = iulines

            Dim num_elements As Integer
            num_elements = 0

            Dim k As Integer
            k = 0
            Dim n_local(illines) As Type_Node


            Dim k1(k) As Type_Element

            Dim LoopNodes(total1) As Type_BoundLoop

            For i As Integer = 1 To illines
                With n_local(i)
                    .x = inpoints(i).X
                    .y = inpoints(i).Y
                    Dim stname As String
                    stname = " " & i
                    .name = stname.ToCharArray
                End With
            Next
            For i As Integer = 1 To total1
                With LoopNodes(i)
                    .i_loop_nodes = 2
                    ReDim .loop_nodes(2)
                    .loop_nodes(1) = inLines(i).pt1.n
                    .loop_nodes(2) = inLines(i).Pt2.n
                End With
            Next

            DisplayInformationByForm(illines, k, total1, n_local, k1, caption, LoopNodes, False, True, False, False, False)

        End Sub

    End Structure

End Module
