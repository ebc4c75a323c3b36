' Cleans up, reorders, offsets and inspects closed polygons held as 1-based point arrays inside
' the udtSpArea structure. RemoveCollinearPoints drops repeated and in-line vertices, then hands
' its result to RemoveAreaPointForMinLengthAndMinArea, which uses FindInternalAnglesOfPoly to thin
' out sharp-angle and short-edge vertices. The instance methods rewrite Points and TotalPoints of
' the structure they are called on, so those two members must stay in step. OffsetX runs
' RemoveColinearPoints and MakeCounterClockWise on a copy before offsetting it.
' ArrangeXYforTessellation and CalCulateAngle order coordinates by polar angle or by distance
' about a centre point.
Partial Module modStrRalladorUtil

Partial Friend Structure udtSpArea
    Implements ZENLELIX.ZenvoTia.IFileIO
    ''' <summary>
    ''' Number of vertices in use. The loops here read Points from index 1 up to this count, so slot
    ''' 0 stays unused and Points needs at least TotalPoints + 1 slots.
    ''' </summary>
    Public TotalPoints As Integer
    Public Points() As udtSpPoint
    ''' <summary>
    ''' factor and Weight are overwritten by IsSymmetrical right before it calls GetBasicProperties.
    ''' </summary>
    Public factor As Integer
    Public Weight As Double
    Public Tag As String
    ''' <summary>
    ''' Works in two passes and then hands off to RemoveAreaPointForMinLengthAndMinArea. The first
    ''' pass drops vertices that repeat their predecessor, and the second drops vertices lying on
    ''' the straight line between their neighbours. inArea is ByRef and its Points are compacted in
    ''' place, so the caller's area is altered as well as the returned one.
    ''' </summary>
    Friend Function RemoveCollinearPoints(ByRef inArea As udtSpArea, LF As Double, RevitCurveMinimumLength As Double, RevitCurveMinimumAngle As Double) As udtSpArea
        Dim pp, pr, ppr, pl, pc, pn As Integer
        Dim np As Integer = inArea.TotalPoints
        Dim a, b, c As Double
        Dim temp() As Integer

        ' A point is kept when any of its X, Y or Z differs from the previous point by more than
        ' Dimensions.LengthTol after scaling by LF. The kept indices collect in temp, starting at
        ' 1.
        For pp = 1 To 1 * np
            If pp = 1 Then
                ' Point 1 is compared with the last point, so a closing copy of the first vertex
                ' removes point 1 and keeps the last one.
                If Math.Abs(inArea.Points(pp).X - inArea.Points(np).X) * LF > Dimensions.LengthTol Or Math.Abs(inArea.Points(pp).Y - inArea.Points(np).Y) * LF > Dimensions.LengthTol Or Math.Abs(inArea.Points(pp).Z - inArea.Points(np).Z) * LF > Dimensions.LengthTol Then
                    ppr = ppr + 1
                    ReDim Preserve temp(ppr)
                    temp(ppr) = pp
                End If
            Else
                If Math.Abs(inArea.Points(pp).X - inArea.Points(pp - 1).X) * LF > Dimensions.LengthTol Or Math.Abs(inArea.Points(pp).Y - inArea.Points(pp - 1).Y) * LF > Dimensions.LengthTol Or Math.Abs(inArea.Points(pp).Z - inArea.Points(pp - 1).Z) * LF > Dimensions.LengthTol Then
                    ppr = ppr + 1
                    ReDim Preserve temp(ppr)
                    temp(ppr) = pp
                End If
            End If
        Next pp

        inArea.TotalPoints = ppr


        ' In-place compaction is possible because temp holds rising indices with temp(pp) >= pp,
        ' so no source slot is overwritten before it is read.
        For pp = 1 To ppr
            inArea.Points(pp) = inArea.Points(temp(pp))
        Next pp
        np = ppr
        pr = 0
        ' With a single survivor there are no neighbours to test, so it is kept directly. With
        ' zero survivors np is 0, the loop below does nothing, and an empty area goes on.
        If np = 1 Then pc = np : pr = np : ReDim Preserve temp(pr) : temp(pr) = pc : GoTo skip
        For pp = 1 To np
            If pp = 1 Then
                ' Neighbours wrap around the closed ring: the first point's previous neighbour is
                ' np, and the last point's next neighbour is 1.
                pl = np : pc = pp : pn = pp + 1
            Else
                If pp = np Then pl = pp - 1 : pc = pp : pn = 1 Else pl = pp - 1 : pc = pp : pn = pp + 1
            End If

            ' a is the chord from the previous to the next point, and b and c are the two edges
            ' through the current point. When the current point lies on that chord, b + c equals
            ' a.
            a = CalculateDistanceOfPoints(inArea.Points(pl), inArea.Points(pn))
            b = CalculateDistanceOfPoints(inArea.Points(pl), inArea.Points(pc))
            c = CalculateDistanceOfPoints(inArea.Points(pc), inArea.Points(pn))

            ' When the previous and next points coincide (a = 0), neither branch runs, so the
            ' current point is dropped.
            If a > 0.0 Then
                ' Relative collinearity test. For (0,0),(1,0),(2,0), the middle point gives a=2,
                ' b=1, c=1, so |2-1-1|/2 = 0 and it is dropped. For (2,1) between (2,0) and (0,0),
                ' a=2, b=1, c≈2.236, giving about 0.618, so it is kept.
                If Math.Abs(a - b - c) / a < 1 * 10 ^ -6 Then
                    ' A collinear point survives only if its Tag is exactly "DON'T REMOVE".
                    If inArea.Points(pc).Tag = "DON'T REMOVE" Then pr = pr + 1 : ReDim Preserve temp(pr) : temp(pr) = pc
                Else
                    pr = pr + 1
                    ReDim Preserve temp(pr)
                    temp(pr) = pc
                End If
            End If
        Next pp
skip:
        ' sr is a fresh structure, so only TotalPoints and Points are filled; Weight, Tag and
        ' factor keep their default values.
        Dim sr As udtSpArea
        sr.TotalPoints = pr
        ReDim sr.Points(pr)
        For pp = 1 To pr
            sr.Points(pp) = inArea.Points(temp(pp))
        Next pp
        RemoveCollinearPoints = RemoveAreaPointForMinLengthAndMinArea(sr, LF, RevitCurveMinimumLength, RevitCurveMinimumAngle)

        Return RemoveCollinearPoints
    End Function
    Private Shared Function CalculateDistanceOfPoints(ByRef InPoint1 As udtSpPoint, ByRef InPoint2 As udtSpPoint) As Double
        CalculateDistanceOfPoints = Math.Sqrt(((InPoint1.X - InPoint2.X) ^ 2) + ((InPoint1.Y - InPoint2.Y) ^ 2) + ((InPoint1.Z - InPoint2.Z) ^ 2))
        Return CalculateDistanceOfPoints
    End Function
    ''' <summary>
    ''' Flags vertices whose internal angle is below RevitCurveMinimumAngle, or which lie too close
    ''' to the last kept vertex, and returns a compacted copy. Early exits return inArea unchanged.
    ''' </summary>
    Private Function RemoveAreaPointForMinLengthAndMinArea(ByRef inArea As udtSpArea, LF As Double, RevitCurveMinimumLength As Double, RevitCurveMinimumAngle As Double) As udtSpArea
        Dim NumPts, i As Integer
        Dim bRemove() As Boolean
        Dim Angle(), KeelX(), KeelY() As Double
        ' The count comes from the array's upper bound rather than TotalPoints, which matches the
        ' ReDim done by RemoveCollinearPoints.
        NumPts = UBound(inArea.Points)
        If NumPts = 0 Then RemoveAreaPointForMinLengthAndMinArea = inArea : Exit Function
        ' With both limits at zero there is nothing to test.
        If RevitCurveMinimumLength = 0 And RevitCurveMinimumAngle = 0 Then RemoveAreaPointForMinLengthAndMinArea = inArea : Exit Function
        ReDim bRemove(NumPts)
        ReDim KeelX(NumPts)
        ReDim KeelY(NumPts)
        For i = 1 To NumPts
            KeelX(i) = inArea.Points(i).X
            KeelY(i) = inArea.Points(i).Y
        Next i

        ' A polygon whose area magnitude from CalculateArea is under 0.1 is returned as it is,
        ' before any angle work.
        If Math.Abs(CalculateArea(KeelX, KeelY)) < 0.1 Then
            RemoveAreaPointForMinLengthAndMinArea = inArea

            Exit Function
        End If
        Angle = FindInternalAnglesOfPoly(NumPts, KeelX, KeelY)

        For i = 1 To NumPts
            ' Angles of 0.001 or less are excluded. FindInternalAnglesOfPoly leaves 0 for a vertex
            ' touching a zero-length edge, so such vertices are not flagged here.
            If Math.Abs(Angle(i)) > 0.001 And Math.Abs(Angle(i)) < RevitCurveMinimumAngle Then
                bRemove(i) = True
            End If
        Next i
        ' j tracks the last kept vertex, starting at the first unflagged one. Distances are
        ' measured from j, not from the immediately preceding point.
        Dim j As Integer = 0
        For i = 1 To NumPts
            If j = 0 AndAlso Not bRemove(i) Then j = i
            If j <> i AndAlso Not bRemove(i) Then
                ' With LF=1 and a minimum length of 0.5, and j at (0,0): (0.3,0) gives 0.3 and is
                ' flagged, j stays put, and then (1,0) gives 1 and becomes the new j. Only forward
                ' pairs are measured here, not the closing edge back to the start.
                If Math.Sqrt((KeelX(j) - KeelX(i)) ^ 2 + (KeelY(j) - KeelY(i)) ^ 2) * LF > RevitCurveMinimumLength Then
                    j = i
                Else
                    bRemove(i) = True
                End If
            End If
        Next i
        Dim inNumPts As Integer
        For i = 1 To NumPts
            If Not bRemove(i) Then inNumPts = inNumPts + 1
        Next i
        ' Copying inArea carries over Weight, Tag and factor. ReDim Preserve then gives outArea
        ' its own new array, while inArea.Points still holds the original order to copy from.
        Dim outArea As udtSpArea = inArea
        outArea.TotalPoints = inNumPts
        ReDim Preserve outArea.Points(inNumPts)
        inNumPts = 0
        For i = 1 To NumPts
            If Not bRemove(i) Then
                inNumPts = inNumPts + 1
                outArea.Points(inNumPts) = inArea.Points(i)
            End If
        Next i
        RemoveAreaPointForMinLengthAndMinArea = outArea
        Exit Function

    End Function
    ''' <summary>
    ''' Returns a 1-based array of internal angles in degrees, one per vertex, in the caller's point
    ''' order. Points are reversed when CalculateArea is positive, so the angle side is picked for
    ''' one winding direction, and the results are reversed back at the end.
    ''' </summary>
    Friend Function FindInternalAnglesOfPoly(ByRef NumPts As Integer, ByRef X() As Double, ByRef y() As Double) As Double()
        Dim i, j, Ip1, Im1 As Integer
        Dim Vec1(), Vec2(), VecC(), LV1, LV2, Ang, x2() As Double
        Dim KeelX(NumPts), KeelY(NumPts), Area As Double
        Dim Clockwise As Boolean
        Dim Angles() As Double
        Area = CalculateArea(X, y)
        If Area > 0 Then Clockwise = 1 Else Clockwise = 0

        If Clockwise Then
            j = 0
            For i = NumPts To 1 Step -1
                j = j + 1
                KeelX(j) = X(i)
                KeelY(j) = y(i)
            Next i

        Else
            For i = 1 To NumPts
                KeelX(i) = X(i)
                KeelY(i) = y(i)
            Next i
        End If

        ReDim Vec1(3)
        ReDim Vec2(3)
        ReDim VecC(3)
        ReDim Angles(NumPts)
        For i = 1 To NumPts
            Im1 = i - 1
            Ip1 = i + 1
            ' Neighbour indices wrap, so vertex 1 looks back to NumPts and vertex NumPts looks
            ' forward to 1.
            If Im1 < 1 Then Im1 = NumPts
            If Ip1 > NumPts Then Ip1 = 1
            Vec1(1) = KeelX(Im1) - KeelX(i)
            Vec1(2) = KeelY(Im1) - KeelY(i)
            Vec1(3) = 0.0#
            Vec2(1) = KeelX(Ip1) - KeelX(i)
            Vec2(2) = KeelY(Ip1) - KeelY(i)
            Vec2(3) = 0.0#
            LV1 = Math.Sqrt(Vec1(1) ^ 2 + Vec1(2) ^ 2 + Vec1(3) ^ 2)
            LV2 = Math.Sqrt(Vec2(1) ^ 2 + Vec2(2) ^ 2 + Vec2(3) ^ 2)
            ' When a neighbour coincides with the vertex, no angle is computed and Angles(i) stays
            ' 0.
            If LV1 > 0 And LV2 > 0 Then
                Vec1(1) = Vec1(1) / LV1
                Vec1(2) = Vec1(2) / LV1
                Vec1(3) = Vec1(3) / LV1
                Vec2(1) = Vec2(1) / LV2
                Vec2(2) = Vec2(2) / LV2
                Vec2(3) = Vec2(3) / LV2
                CrossProduct(Vec2, Vec1, VecC, 0.000001)
                ' The dot product of two unit vectors can drift just past ±1 through rounding.
                ' Rounding to 12 places pulls it back before Arccos is applied.
                Ang = System.Math.Round(DotProduct(Vec2, Vec1), 12)

                Ang = Arccos(Ang) * 180 / Math.PI

                ' Arccos alone gives 0–180. For a right-angle corner it gives 90, and the sign of
                ' the cross product's Z picks either 90 or 360 - 90 = 270.
                If VecC(3) > 0 Then Angles(i) = Ang Else Angles(i) = 360 - Ang

            End If
        Next i
        ' Undoes the reversal, so Angles(i) again belongs to the caller's point i.
        If Clockwise Then
            ReDim x2(NumPts)
            j = 0
            x2 = Angles.Clone
            For i = NumPts To 1 Step -1
                j = j + 1
                Angles(j) = x2(i)

            Next i
        End If
        Return Angles


    End Function
    ''' <summary>
    ''' Polar angle in radians of the vector (xDiff, yDiff), placed in 0 to 2π by quadrant. Straight
    ''' down gives -π/2, or 3π/2 when nonegativevalue is set.
    ''' </summary>
    Friend Function CalCulateAngle(xDiff As Double, yDiff As Double, Optional nonegativevalue As Boolean = False) As Double
        Dim Ang As Double
        Dim Pi As Double = Math.PI
        If xDiff = 0 Then
            If yDiff >= 0 Then Ang = Pi / 2 Else If nonegativevalue Then Ang = 3 * Pi / 2 Else Ang = -Pi / 2
        End If

        ' When both differences are zero, this line overrides the π/2 set above, so the origin
        ' returns 0. Along the negative X axis the result is π.
        If yDiff = 0 Then If xDiff >= 0 Then Ang = 0 Else Ang = Pi

        If Not xDiff = 0 And Not yDiff = 0 Then
            ' For (-1, 1), Atan(-1) = -π/4, and the second-quadrant rule gives π - π/4 = 3π/4.
            Ang = Math.Atan(yDiff / xDiff)
            If xDiff > 0 And yDiff > 0 Then Ang = Math.Abs(Ang)
            If xDiff < 0 And yDiff > 0 Then Ang = Pi - Math.Abs(Ang)
            If xDiff < 0 And yDiff < 0 Then Ang = Pi + Math.Abs(Ang)
            If xDiff > 0 And yDiff < 0 Then Ang = 2 * Pi - Math.Abs(Ang)
        End If
        CalCulateAngle = Ang

    End Function
    ''' <summary>
    ''' Builds deduplicated XY arrays in X and y (1-based, count in tot) from inArea's points, then
    ''' reorders them. Curved areas are sorted by angle about (cenX, cenY); otherwise points are
    ''' grouped around the vertex average.
    ''' </summary>
    Friend Sub ArrangeXYforTessellation(ByRef inArea As udtSpArea, ByRef X() As Double, ByRef y() As Double, ByRef tot As Integer, LF As Double,
                                        ByRef IsCurved As Boolean, ByRef cenX As Double, ByRef cenY As Double)
        Dim i, tempi, k As Integer
        Dim temp As Double
        Dim IsMatched As Boolean
        Dim tempX, tempy As Double
        Dim AngtInternal() As Double
        Dim NumPtInternal As Integer

        Dim AngtExtenal() As Double
        Dim NumPtExtenal As Integer

        Dim NewX(), NewY() As Double
        Dim IndexEx(), IndexIn() As Integer
        Dim c1 As Double
        Dim ConvexToConCave As Boolean
        Dim NewIndex As Integer
        Dim AngleX() As Double
        Dim AngleIndex() As Integer
        Dim PolyCenterX, PolyCenterY As Double
        Dim PointAngle As Double
        tot = 0
        For i = 1 To inArea.TotalPoints
            IsMatched = False
            tempX = inArea.Points(i).X
            tempy = inArea.Points(i).Y
            For k = 1 To tot
                ' A point within LengthTol (after LF scaling) of an already collected coordinate
                ' is snapped to it. Because inArea is ByRef, the caller's points change too.
                If (Math.Abs(tempX - X(k)) * LF < Dimensions.LengthTol) AndAlso (Math.Abs(tempy - y(k)) * LF < Dimensions.LengthTol) Then
                    IsMatched = True
                    inArea.Points(i).X = X(k)
                    inArea.Points(i).Y = y(k)
                    Exit For
                End If
            Next k
            If Not IsMatched Then
                tot = tot + 1
                ReDim Preserve X(tot), y(tot)
                X(tot) = tempX
                y(tot) = tempy
            End If
        Next i
        ' Curved case: each point is keyed by its polar angle about cenX, cenY, and the exchange
        ' sort below orders them from largest angle to smallest.
        If IsCurved And tot > 0 Then
            ReDim AngleX(tot)
            ReDim AngleIndex(tot)
            For i = 1 To tot
                AngleX(i) = CalCulateAngle(X(i) - cenX, y(i) - cenY)
                AngleIndex(i) = i
            Next i
            For i = 1 To tot
                For k = i + 1 To tot
                    If AngleX(i) < AngleX(k) Then
                        temp = AngleX(i)
                        AngleX(i) = AngleX(k)
                        AngleX(k) = temp
                        tempi = AngleIndex(i)
                        AngleIndex(i) = AngleIndex(k)
                        AngleIndex(k) = tempi
                    End If
                Next k
            Next i
            Dim xx(), yy() As Double
            ReDim xx(tot), yy(tot)
            For i = 1 To tot
                xx(i) = X(AngleIndex(i))
                yy(i) = y(AngleIndex(i))
            Next i
            X = xx.Clone
            y = yy.Clone
            Exit Sub
        End If

        ' Two or fewer unique points are returned in their deduplicated order. Otherwise the
        ' centre is taken as the plain average of the unique points.
        If tot > 2 Then
            PolyCenterX = 0.0#
            PolyCenterY = 0.0#

            For i = 1 To tot
                PolyCenterX += X(i)
                PolyCenterY += y(i)
            Next i

            PolyCenterX /= tot
            PolyCenterY /= tot

            ' Points on the same ray from the centre as point 1 (angle within 1e-5 of c1) go to
            ' the internal list keyed by distance. After the first point off that ray, the others
            ' go to the external list keyed by negative distance.
            For i = 1 To tot
                PointAngle = CalCulateAngle(X(i) - PolyCenterX, y(i) - PolyCenterY)
                If i = 1 Then
                    c1 = PointAngle
                ElseIf Not ConvexToConCave Then

                    If Math.Abs(c1 - PointAngle) > 0.00001 Then
                        ConvexToConCave = True
                    End If

                End If
                If Not ConvexToConCave Then
                    NumPtInternal = NumPtInternal + 1
                    ReDim Preserve AngtInternal(NumPtInternal)
                    ReDim Preserve IndexIn(NumPtInternal)
                    AngtInternal(NumPtInternal) = Math.Sqrt((X(i) - PolyCenterX) ^ 2 + (y(i) - PolyCenterY) ^ 2)
                    IndexIn(NumPtInternal) = i

                Else
                    If Math.Abs(c1 - PointAngle) > 0.00001 Then
                        NumPtExtenal = NumPtExtenal + 1
                        ReDim Preserve AngtExtenal(NumPtExtenal)
                        ReDim Preserve IndexEx(NumPtExtenal)
                        ' The negative key makes the ascending sort below put the farthest
                        ' external point first.
                        AngtExtenal(NumPtExtenal) = -Math.Sqrt((X(i) - PolyCenterX) ^ 2 + (y(i) - PolyCenterY) ^ 2)
                        IndexEx(NumPtExtenal) = i
                    Else
                        NumPtInternal = NumPtInternal + 1
                        ReDim Preserve AngtInternal(NumPtInternal)
                        ReDim Preserve IndexIn(NumPtInternal)
                        AngtInternal(NumPtInternal) = Math.Sqrt((X(i) - PolyCenterX) ^ 2 + (y(i) - PolyCenterY) ^ 2)
                        IndexIn(NumPtInternal) = i


                    End If
                End If
            Next i
            ' Both lists are sorted ascending by key with an exchange sort that carries the index
            ' arrays along.
            For i = 1 To NumPtInternal
                For k = i + 1 To NumPtInternal
                    If AngtInternal(k) < AngtInternal(i) Then
                        temp = AngtInternal(i)
                        AngtInternal(i) = AngtInternal(k)
                        AngtInternal(k) = temp
                        tempi = IndexIn(i)
                        IndexIn(i) = IndexIn(k)
                        IndexIn(k) = tempi
                    End If
                Next k
            Next i
            For i = 1 To NumPtExtenal
                For k = i + 1 To NumPtExtenal
                    If AngtExtenal(k) < AngtExtenal(i) Then
                        temp = AngtExtenal(i)
                        AngtExtenal(i) = AngtExtenal(k)
                        AngtExtenal(k) = temp
                        tempi = IndexEx(i)
                        IndexEx(i) = IndexEx(k)
                        IndexEx(k) = tempi
                    End If
                Next k
            Next i

            ReDim NewX(tot), NewY(tot)
            NewIndex = 0

            ' Output: points on point 1's ray from farthest to nearest, then the remaining points
            ' from nearest to farthest from the centre.
            For i = NumPtInternal To 1 Step -1
                NewIndex = NewIndex + 1
                NewX(NewIndex) = X(IndexIn(i))
                NewY(NewIndex) = y(IndexIn(i))
            Next i
            For i = NumPtExtenal To 1 Step -1
                NewIndex = NewIndex + 1
                NewX(NewIndex) = X(IndexEx(i))
                NewY(NewIndex) = y(IndexEx(i))
            Next i

            X = NewX.Clone
            y = NewY.Clone
            Exit Sub

        Else

            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Copies XY with their original indices, lets PolyRemoveColinearPoints choose the survivors as
    ''' indices in vec, then rebuilds Points from clones of those. It returns True after the
    ''' rebuild.
    ''' </summary>
    Friend Function RemoveColinearPoints(Optional IsClosed As Boolean = True) As Boolean
        Dim NumPts As Integer = TotalPoints

        Dim NumPts2 As Integer = 0
        Dim XX(NumPts), YY(NumPts) As Double
        Dim vec() As Integer
        Dim iX() As Integer
        ReDim iX(NumPts)
        Dim Pts() As udtSpPoint
        For i As Integer = 1 To TotalPoints
            iX(i) = i
            XX(i) = Points(i).X
            YY(i) = Points(i).Y
        Next i

        ' The routine receives an open flag, so IsClosed is negated when passed in.
        PolyRemoveColinearPoints(NumPts, iX, XX, YY, NumPts2, vec, Not IsClosed)
        ReDim Pts(NumPts2)
        For i As Integer = 1 To NumPts2

            Pts(i) = Points(vec(i)).Clone

        Next i
        TotalPoints = NumPts2
        ReDim Points(TotalPoints)
        For i As Integer = 1 To TotalPoints
            Points(i) = Pts(i).Clone

        Next i

        RemoveColinearPoints = True
    End Function
    ''' <summary>
    ''' To remove insignificant close connection in X and Y direction
    ''' </summary>
    Friend Function RemoveClosePointsXY() As Boolean
        Dim i, r As Integer
        Dim temp(TotalPoints) As Integer

        r = 0
        If TotalPoints <= 1 Then
            RemoveClosePointsXY = False
            Exit Function
        End If
        ' Greedy walk from point 1: a point is kept when its XY distance from the last kept point
        ' exceeds LengthTol, with no LF scaling here. It returns False only for one point or
        ' fewer.
        r = 1
        temp(1) = 1
        For i = 2 To TotalPoints
            If Math.Sqrt((Points(temp(r)).X - Points(i).X) ^ 2 + (Points(temp(r)).Y - Points(i).Y) ^ 2) > Dimensions.LengthTol Then r = r + 1 : temp(r) = i
            If i = TotalPoints Then
                ' At the last index, a kept point within tolerance of point 1 is dropped as a
                ' closing duplicate. For (0,0),(0.0001,0),(1,0),(1,1),(0,0.00001) with tol 0.001,
                ' the result is (0,0),(1,0),(1,1).
                If Math.Sqrt((Points(temp(r)).X - Points(1).X) ^ 2 + (Points(temp(r)).Y - Points(1).Y) ^ 2) < Dimensions.LengthTol Then r = r - 1
            End If
        Next i
        ' When nothing was dropped, the array is left untouched.
        If r = TotalPoints Then GoTo skip
        ' temp rises with temp(i) >= i, so copying in place never reads a slot that was already
        ' overwritten.
        For i = 1 To r
            Points(i) = Points(temp(i)).Clone
        Next i
        ReDim Preserve Points(r)
        TotalPoints = r
skip:
        RemoveClosePointsXY = True

    End Function
    ''' <summary>
    ''' Checks every edge, including the closing edge from the last point to the first, and stops at
    ''' the first one shorter than inTol. An empty area returns False.
    ''' </summary>
    Friend Function ClosePointsExists(inTol As Double) As Boolean
        For i As Integer = 1 To TotalPoints
            Dim CP1 As Integer = i
            Dim CP2 As Integer = CP1 + 1
            If CP2 > TotalPoints Then CP2 = 1
            If DistanceBetweenPoints(CP1, CP2) < inTol Then
                ClosePointsExists = True
                Exit Function
            End If
        Next i
        ClosePointsExists = False
    End Function
    ''' <summary>
    ''' isClosePoint actually marks points to keep. From each kept point i, the points within
    ''' LengthTol are cleared until the first farther point j, which is kept and becomes the next i.
    ''' </summary>
    Friend Function RemoveClosePoints() As Boolean
        Dim NumPts As Integer = TotalPoints
        Dim XX(NumPts), YY(NumPts) As Double
        Dim iX() As Integer
        ReDim iX(NumPts)
        For i As Integer = 1 To TotalPoints
            iX(i) = i
            XX(i) = Points(i).X
            YY(i) = Points(i).Y
        Next i
        Dim isClosePoint() As Boolean
        Dim TotalClosePoint As Integer
        ReDim isClosePoint(TotalPoints)
        ' The last point is provisionally kept only when it is far enough from point 1.
        If DistanceBetweenPoints(1, TotalPoints) > modMesh.Dimensions.LengthTol Then
            isClosePoint(TotalPoints) = True
        Else : isClosePoint(TotalPoints) = False
        End If
        For i As Integer = 1 To TotalPoints
            For j As Integer = i + 1 To TotalPoints
                If DistanceBetweenPoints(i, j) > modMesh.Dimensions.LengthTol Then
                    isClosePoint(j) = True : isClosePoint(i) = True
                    ' Setting i to j - 1 makes the next loop step resume from j. For A(0,0),
                    ' B(0.0001,0), C(1,0), D(1,1) with tol 0.001, B is dropped and A, C, D remain.
                    i = j - 1
                    Exit For
                Else
                    isClosePoint(j) = False
                End If
            Next j
        Next i
        ' The scan can mark the last point as kept, so a last point that duplicates point 1 is
        ' cleared again here.
        If DistanceBetweenPoints(1, TotalPoints) <= modMesh.Dimensions.LengthTol Then isClosePoint(TotalPoints) = False
        For i As Integer = 1 To TotalPoints
            If isClosePoint(i) Then TotalClosePoint += 1
        Next i
        Dim NewPts() As udtSpPoint
        ReDim NewPts(TotalClosePoint)
        Dim k As Integer = 0
        For i As Integer = 1 To TotalPoints
            If isClosePoint(i) Then
                k += 1
                NewPts(k) = Points(i).Clone
            End If
        Next i
        TotalPoints = TotalClosePoint
        ReDim Points(TotalPoints)
        For i As Integer = 1 To TotalPoints
            Points(i) = NewPts(i).Clone
        Next i
    End Function
    ''' <summary>
    ''' True only when InsidePath returns True and InPt.Tag, read after that call, is "Boundary".
    ''' </summary>
    Friend Function PointOnEdge(InPt As udtSpPoint) As Boolean
        If modQB.InsidePath(Me, InPt, False) Then
            If InPt.Tag = "Boundary" Then PointOnEdge = True Else PointOnEdge = False
        Else : PointOnEdge = False
        End If
    End Function
    ''' <summary>
    ''' Stores the value in tolerance, which PointInAreaNotOnEdge sets before its InsidePath call.
    ''' </summary>
    Friend Function SetTolerance(ByRef ToleranceValue As Double)
        tolerance = ToleranceValue
    End Function
    ''' <summary>
    ''' Same test as PointOnEdge with the Tag check inverted, after setting the tolerance first.
    ''' </summary>
    Friend Function PointInAreaNotOnEdge(InPt As udtSpPoint, Tolerance As Double) As Boolean
        SetTolerance(Tolerance)
        If modQB.InsidePath(Me, InPt, False) Then
            If InPt.Tag = "Boundary" Then PointInAreaNotOnEdge = False Else PointInAreaNotOnEdge = True
        Else : PointInAreaNotOnEdge = False
        End If
    End Function

    ''' <summary>
    ''' Reverses the vertex order. The clones are taken first because writing in place would
    ''' overwrite points that still have to be read.
    ''' </summary>
    Friend Sub ReverseConnectivity()
        Dim tempPoints(TotalPoints) As udtSpPoint
        Dim i As Integer

        For i = 1 To TotalPoints
            tempPoints(i) = Me.Points(i).Clone

        Next i
        ' With 4 points, slot 1 gets old point 4, slot 2 gets old 3, and so on.
        For i = 1 To TotalPoints
            Me.Points(i) = tempPoints(TotalPoints - (i - 1)).Clone

        Next i
    End Sub
    ''' <summary>
    ''' Scales every point about the vertex average by 1 - InValue. For example, InValue 0.1 moves
    ''' (10,0) about a centre at (0,0) to (9,0). InValue 1 collapses all points onto the centre, and
    ''' a negative value enlarges the shape.
    ''' </summary>
    Friend Sub Shrink(InValue As Double)

        Dim point2(TotalPoints) As udtSpPoint '(for Shrink subroutine)
        Dim maxdist As Double
        Dim centerpoint As udtSpPoint

        For i As Integer = 1 To TotalPoints
            centerpoint.X += Points(i).X
            centerpoint.Y += Points(i).Y
            centerpoint.Z += Points(i).Z
        Next i

        centerpoint.X /= TotalPoints
        centerpoint.Y /= TotalPoints
        centerpoint.Z /= TotalPoints


        For i As Integer = 1 To TotalPoints
            maxdist = Math.Sqrt((centerpoint.X - Points(i).X) ^ 2 + (centerpoint.Y - Points(i).Y) ^ 2 + (centerpoint.Z - Points(i).Z) ^ 2)
            If maxdist > 0 Then
                Points(i).X = centerpoint.X + (Points(i).X - centerpoint.X) * (1 - InValue)
                Points(i).Y = centerpoint.Y + (Points(i).Y - centerpoint.Y) * (1 - InValue)
                Points(i).Z = centerpoint.Z + (Points(i).Z - centerpoint.Z) * (1 - InValue)

            End If
        Next i

    End Sub
    ''' <summary>
    ''' Builds an offset polygon in XY, emitting one new point per processed vertex. The corner case
    ''' moves each vertex toward the inside of its corner, and edges shorter than value become a
    ''' single point shifted off the edge's midpoint.
    ''' </summary>
    Friend Function Offset(value As Double) As udtSpArea
        Dim i As Integer
        Dim NX(), NY() As Double
        Dim j As Integer
        Dim Area2 As udtSpArea

        ReDim NX(TotalPoints)
        ReDim NY(TotalPoints)

        j = 0
        For i = 1 To TotalPoints
            Dim i1 As Integer = i
            Dim i2 As Integer = i + 1

            If i2 > TotalPoints Then i2 = 1
            Dim x1 As Double = Me.Points(i1).X
            Dim y1 As Double = Me.Points(i1).Y
            Dim x2 As Double = Me.Points(i2).X
            Dim y2 As Double = Me.Points(i2).Y
            Dim dx As Double = x2 - x1
            Dim dy As Double = y2 - y1
            Dim L12 As Double = Math.Sqrt(dx * dx + dy * dy)
            ' A point repeated by the next one is left out, and the next point looks past it.
            If L12 = 0 Then Continue For
            ' For a short edge the midpoint is shifted by value along the left normal (-dy, dx)/L.
            ' With value 2 and the edge (0,0)→(1,0), this gives (0.5, 2).
            If L12 < value And value > 0.0 Then
                Dim x_mid As Double = (x1 + x2) / 2.0 - value * dy / L12
                Dim y_mid As Double = (y1 + y2) / 2.0 + value * dx / L12
                j = j + 1
                NX(j) = x_mid
                NY(j) = y_mid
                ' Advancing i here means the edge's end vertex gets no point of its own.
                i = i + 1
            Else
                Dim i1m As Integer = i - 1
                If i1m = 0 Then i1m = TotalPoints
                ' Steps backward past copies of the current vertex, so the previous direction uses
                ' a distinct point.
                Do While i1m <> i And Points(i1m).X = x1 And Points(i1m).Y = y1
                    i1m = If(i1m = 1, TotalPoints, i1m - 1)
                Loop
                Dim i2p As Integer = i + 1
                If i2p > TotalPoints Then i2p = 1
                Dim x1m As Double = Points(i1m).X
                Dim y1m As Double = Points(i1m).Y
                Dim x2p As Double = Points(i2p).X
                Dim y2p As Double = Points(i2p).Y

                dx = x1m - x1
                dy = y1m - y1
                L12 = Math.Sqrt(dx * dx + dy * dy)
                ' Moves value along each neighbouring edge and averages the two results. With
                ' neighbours (0,10) and (10,0) around (0,0) and value 1, this gives (0,1) and
                ' (1,0), and so the new point (0.5,0.5).
                Dim x_mid1 As Double = x1 + (dx / L12) * value
                Dim y_mid1 As Double = y1 + (dy / L12) * value
                dx = x2p - x1
                dy = y2p - y1
                L12 = Math.Sqrt(dx * dx + dy * dy)
                Dim x_mid2 As Double = x1 + (dx / L12) * value
                Dim y_mid2 As Double = y1 + (dy / L12) * value
                Dim x_mid As Double = (x_mid1 + x_mid2) / 2.0
                Dim y_mid As Double = (y_mid1 + y_mid2) / 2.0
                j = j + 1
                NX(j) = x_mid
                NY(j) = y_mid
            End If
        Next i

        ' Only X and Y are written. Each slot's other fields keep whatever Me's point at that
        ' index held, and the count shrinks to j when points were merged or skipped.
        Area2 = Me.Clone
        If Area2.TotalPoints <> j Then
            Area2.TotalPoints = j
            ReDim Preserve Area2.Points(j)
        End If
        For i = 1 To j
            Area2.Points(i).X = NX(i)
            Area2.Points(i).Y = NY(i)
        Next i
        Offset = Area2
        Exit Function
    End Function
    ''' <summary>
    ''' Clears collinear points and makes the ring counter-clockwise on a clone, then calls
    ''' PolyOffsetxy once per vertex. The flag is True only on the first call.
    ''' </summary>
    Friend Function OffsetX(o As Double) As udtSpArea
        Dim i As Integer
        Dim x(), y() As Double

        Dim Area As udtSpArea
        ReDim x(TotalPoints)
        ReDim y(TotalPoints)

        Area = Me.Clone
        Area.RemoveColinearPoints
        Area.MakeCounterClockWise()
        For i = 1 To Area.TotalPoints
            x(i) = Area.Points(i).X
            y(i) = Area.Points(i).Y
        Next i

        For i = 1 To Area.TotalPoints

            ' The distance passed is a quarter of o with its sign flipped, so o = 2 passes -0.5.
            PolyOffsetxy(x, y, Area.TotalPoints, i, -o / 4, i = 1)
        Next i

        For i = 1 To Area.TotalPoints
            Area.Points(i).X = x(i)
            Area.Points(i).Y = y(i)
        Next i

        Return Area
    End Function

    ''' <summary>
    ''' Stores inFactor and InWeight, then reads the centroidal section properties and returns the
    ''' principal-axis angle in radians through Angle.
    ''' </summary>
    Friend Function IsSymmetrical(inFactor As Integer, InWeight As Double, ByRef Angle As Double) As Boolean

        Dim Delta As Double
        factor = inFactor
        Weight = InWeight
        Dim Ixx, Iyy, Ixy, IxBar, IyBar, IxyBar, CenX, CenY As Double

        GetBasicProperties(True, Ixx, Iyy, Ixy, IxBar, IyBar, IxyBar, CenX, CenY)

        ' A product of inertia that is negligible against the larger of IxBar and IyBar means the
        ' axes are already principal, so Angle is 0.
        If Math.Abs(IxyBar) <= Math.Abs(Math.Max(IxBar, IyBar)) * 0.000001 Then
            Angle = 0.0
            IsSymmetrical = True
            Exit Function
        End If
        Try
            Delta = (IxBar + IyBar) / 2.0 - Math.Sqrt(((((IxBar - IyBar) / 2) ^ 2 + IxyBar ^ 2)))
            Delta = (IxBar + IyBar) / 2.0 + Math.Sqrt(((((IxBar - IyBar) / 2) ^ 2 + IxyBar ^ 2)))

            ' Principal angle θ = ½·atan(2Ixy/(Ix−Iy)). For IxBar=4, IyBar=2 and IxyBar=1, this is
            ' atan(1)/2 = π/8. Equal IxBar and IyBar make a floating-point division by zero, which
            ' returns infinity instead of throwing, so the result is ±π/4.
            Angle = Math.Atan(2.0 * IxyBar / (IxBar - IyBar))
            Angle /= 2.0
            IsSymmetrical = True
        Catch ex As Exception
            ' Only an exception reaches here; both computed paths above return True.
            GoTo skip
        End Try

        Exit Function
skip:
        Angle = 0.0

        IsSymmetrical = False
    End Function

End Structure
End Module
