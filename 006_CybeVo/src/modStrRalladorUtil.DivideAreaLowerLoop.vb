' Splits a closed polygon, held as a 1-based ring of points, into smaller pieces by trying a fixed
' sequence of cutting strategies and returning the result of the first one that succeeds. Inner
' angles (radians) and edge lengths are computed once and passed to the shape-specific and
' chord-cutting helpers. Two-way cuts go through DivideAreaInToTwo, which checks piece areas
' against the GeometryArea the driver stores first, then re-inserts original vertices lying on the
' new edges and strips zero-angle spikes. Pieces are mostly resampled by AddBoundaryPoints and
' tagged "DO_FURTHER" so they can be divided again; output arrays leave slot 0 unused, so UBound
' equals the piece count.
Imports CybeVo.modMesh

Partial Module modStrRalladorUtil
   Partial Friend Structure udtSpArea
      Implements ZENLELIX.ZenvoTia.IFileIO

      ''' <summary>
      ''' Tries, in order: the rectangular case, the triangle case, a five- or six-point convex
      ''' polygon, a cut from a point whose distance to the opposite side is below MinDistance, a
      ''' cut from a point above 200 degrees, cuts near sharp or paired right angles, and finally
      ''' the consecutive right-angle search. Each successful branch sets TotOutAreas and returns at
      ''' once. If nothing applies, the caller gets the unchanged area as its single piece, so a
      ''' result of 1 means the area was not divided.
      ''' </summary>
      Friend Function DivideAreaForGoodInternalAnglesLowerLoop(ByVal MinDistance As Double, ByRef TotOutAreas As Integer) As udtSpArea()
         Dim Corners() As Integer

         Dim OutAreas(0) As udtSpArea 'First index is used for area number.

         ' Four or fewer points are treated as final pieces.
         If TotalPoints <= 4 Then
            TotOutAreas = 1
            ReDim OutAreas(1)
            OutAreas(1) = Clone()
            Return OutAreas 'Can not be further divided.
         End If

         Dim AddedPointMinDistance As Double = MinDistance

         ' Must be stored before any split: DivideAreaInToTwo compares the two piece areas against
         ' this field and rejects the cut if they do not add up.
         Me.GeometryArea = CalculateAreaXY(False)
         Dim Angles() As Double = InnerAngles(False)
         Dim DistancesFromOtherLine As Double() = DistanceFromOtherLine() 'distance from other line if it is drawn from that point.

         Dim TotalCornerPoints As Integer
         ' Points within 5 degrees of straight are not corners, so a rectangle with extra points
         ' on its sides still yields 4 corners.
         Corners = FindCorners(Angles, TotalCornerPoints, False)

         ' With two or fewer real corners, there is no pair of corners to cut between.
         If TotalCornerPoints <= 2 Then
            TotOutAreas = 1
            ReDim OutAreas(1)
            OutAreas(1) = Clone()
            Return OutAreas 'Can not be further divided.
         End If

         Dim Lens() As Double = EdgeLengths()

         '''''''''''''''''''''''''''''''''''''''''''''''''''
         'Try rectangular case, where all angles are less than 180 degrees.
         Dim AllAngleLessTha180 As Boolean = True
         Dim TotalPointsLoopCounter As Integer
         For TotalPointsLoopCounter = 1 To TotalPoints
            ' Angles is 1-based like Points; a single reflex angle (above pi) rules out the
            ' rectangular and pentagon/hexagon strategies.
            If Angles(TotalPointsLoopCounter) > Math.PI Then
               AllAngleLessTha180 = False
               Exit For
            End If
         Next TotalPointsLoopCounter
         If AllAngleLessTha180 Then
            If PerformMeshingForRectangularCase(OutAreas, Angles, Lens) Then
               ' Slot 0 is unused, so the upper bound is the piece count.
               TotOutAreas = UBound(OutAreas)
               For Ictr As Integer = 1 To TotOutAreas
                  ' Pieces the rectangular routine tagged "NO DIVIDE" or "DONE" keep their
                  ' boundary as produced; all others are resampled at MinDistance.
                  If OutAreas(Ictr).Tag <> "NO DIVIDE" AndAlso OutAreas(Ictr).Tag <> "DONE" Then
                     OutAreas(Ictr) = OutAreas(Ictr).AddBoundaryPoints(AddedPointMinDistance)
                  End If
                  ' This runs after resampling because the area that AddBoundaryPoints returns
                  ' carries no Tag. Any piece left with more than a quadrilateral's point count is
                  ' marked to be divided again.
                  If OutAreas(Ictr).TotalPoints > 4 Then
                     OutAreas(Ictr).Tag = "DO_FURTHER"
                  End If
               Next Ictr
               Return OutAreas
            End If
         End If
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         'Try Triangular case
         If TotalCornerPoints = 4 Then
            If TotalPoints <= 4 Then
               TotOutAreas = 1
               ReDim OutAreas(1)
               OutAreas(1) = Clone()
               Return OutAreas 'Can not be further divided.
            Else
               ' A four-corner outline that carries extra side points skips the triangle,
               ' pentagon, single-angle and neighbour-point strategies and goes straight to the
               ' consecutive right-angle search.
               GoTo Lbl_1
            End If
         End If
         If TotalCornerPoints = 3 Then
            ' Only outlines with exactly three real corners reach here; if the triangle routine
            ' fails, the later strategies are still tried.
            If PerformMeshingForTriangleCase(OutAreas, Angles, Lens) Then
               TotOutAreas = UBound(OutAreas)
               Return OutAreas
            End If
         End If
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         'Try Pentagon Case
         If AllAngleLessTha180 Then
            If TotalCornerPoints = 5 Then
               ' Requires every point to be a corner, meaning no intermediate side points, because
               ' the pentagon and hexagon routines work directly on the raw vertices.
               If TotalPoints = 5 Then
                  OutAreas = DividePentagon(Angles, Lens, False)
                  TotOutAreas = UBound(OutAreas)
                  Return OutAreas
               End If
            ElseIf TotalCornerPoints = 6 Then
               If TotalPoints = 6 Then
                  OutAreas = DivideHexagon(Angles, Lens)
                  TotOutAreas = UBound(OutAreas)
                  Return OutAreas
               End If
            End If
         End If
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         'Try only for one angle less than MinDistance
         For ctr As Integer = 1 To Me.TotalPoints
            ' Points within 2 degrees of straight are skipped, since cutting from a point on a
            ' straight side gives no useful split.
            If Math.Abs((Angles(ctr) * 180 / Math.PI) - 180) > 2 Then
               ' A zero or negative distance is ignored. Only a positive gap narrower than
               ' MinDistance triggers a cut from this point.
               If DistancesFromOtherLine(ctr) > 0 AndAlso DistancesFromOtherLine(ctr) < MinDistance Then
                  Dim AngIndex1 As Integer = ctr
                  Dim AngIndex2 As Integer = 0
                  ' A returned index of 0 means no partner point was found, and the loop moves on
                  ' to the next point.
                  AngIndex2 = FindSuitablePointToDivdeArea(ctr, Angles)
                  If (AngIndex2 > 0) Then
                     ReDim OutAreas(2)
                     ' A MinimumLimit of 2 means the two cut ends must be more than two steps
                     ' apart around the ring in both directions.
                     If DivideAreaInToTwo(AngIndex1, AngIndex2, OutAreas(1), OutAreas(2), 2) Then
                        TotOutAreas = 2
                        OutAreas(1) = OutAreas(1).AddBoundaryPoints(AddedPointMinDistance)
                        OutAreas(2) = OutAreas(2).AddBoundaryPoints(AddedPointMinDistance)
                        OutAreas(1).Tag = "DO_FURTHER"
                        OutAreas(2).Tag = "DO_FURTHER"
                        Return OutAreas
                     End If
                  End If
               End If
            End If
         Next ctr
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         'Try only for one angle above 200 degree
         For ctr As Integer = 1 To Me.TotalPoints
            ' Reflex points above 200 degrees are cut toward a partner so the notch is removed;
            ' angles between 180 and 200 are left alone.
            If (Angles(ctr) * 180 / Math.PI) > 200 Then
               Dim AngIndex1 As Integer = ctr
               Dim AngIndex2 As Integer = 0
               AngIndex2 = FindSuitablePointToDivdeArea(ctr, Angles)
               If (AngIndex2 > 0) Then
                  ReDim OutAreas(2)
                  If DivideAreaInToTwo(AngIndex1, AngIndex2, OutAreas(1), OutAreas(2), 2) Then
                     TotOutAreas = 2
                     OutAreas(1) = OutAreas(1).AddBoundaryPoints(AddedPointMinDistance)
                     OutAreas(2) = OutAreas(2).AddBoundaryPoints(AddedPointMinDistance)
                     OutAreas(1).Tag = "DO_FURTHER"
                     OutAreas(2).Tag = "DO_FURTHER"
                     Return OutAreas
                  End If
               End If
            End If
         Next ctr
         '''''''''''''''''''''''''''''''''''''''''''''''''''
         'Try Point Next to each other
         Dim ArrangedIndexes() As Integer = ArrangePointIndexWRTAngle(Angles)
         For twotimes As Integer = 1 To Me.TotalPoints
            Dim PtInd As Integer = ArrangedIndexes(twotimes)
            Dim PtIndPre As Integer = PtInd - 1
            ' The neighbour indices wrap around the ring. For PtInd 1 in a 10-point ring, PtIndPre
            ' is 10, PtIndPost is 2 and PtIndPostPost is 3.
            If PtIndPre = 0 Then PtIndPre = TotalPoints
            Dim PtIndPost As Integer = PtInd + 1
            If PtIndPost > TotalPoints Then PtIndPost = 1
            Dim PtIndPostPost As Integer = PtIndPost + 1
            If PtIndPostPost > TotalPoints Then PtIndPostPost = 1
            ' Two adjacent near-right angles (within 5 degrees) form the end of a strip. If the
            ' points either side of that strip lie closer than MinDistance, the chord PtIndPre to
            ' PtIndPostPost cuts the narrow strip off as a quadrilateral; the ends are three steps
            ' apart, which passes MinimumLimit 2.
            If Math.Abs(Angles(PtInd) * 180 / Math.PI - 90) < 5 AndAlso Math.Abs(Angles(PtIndPost) * 180 / Math.PI - 90) < 5 Then
               Dim Dist As Double = Math.Sqrt((Me.Points(PtIndPostPost).X - Me.Points(PtIndPre).X) ^ 2 + (Me.Points(PtIndPostPost).Y - Me.Points(PtIndPre).Y) ^ 2)
               If Dist < MinDistance Then
                  If FindSuitablePointIntersectionCheck(PtIndPre, PtIndPostPost) Then
                     ReDim OutAreas(2)
                     If DivideAreaInToTwo(PtIndPre, PtIndPostPost, OutAreas(1), OutAreas(2), 2) Then
                        TotOutAreas = 2
                        OutAreas(1) = OutAreas(1).AddBoundaryPoints(AddedPointMinDistance)
                        OutAreas(2) = OutAreas(2).AddBoundaryPoints(AddedPointMinDistance)
                        OutAreas(1).Tag = "DO_FURTHER"
                        OutAreas(2).Tag = "DO_FURTHER"
                        Return OutAreas
                     End If
                  End If
               End If
            End If

            ' An angle under 45 degrees whose two neighbours are closer than MinDistance has its
            ' tip cut off as a triangle. The chord ends are only two steps apart, so MinimumLimit
            ' 1 is needed here; with 2, a gap of 2 would be rejected.
            If Angles(PtInd) * 180 / Math.PI < 45 Then
               Dim Dist As Double = Math.Sqrt((Me.Points(PtIndPost).X - Me.Points(PtIndPre).X) ^ 2 + (Me.Points(PtIndPost).Y - Me.Points(PtIndPre).Y) ^ 2)
               If Dist < MinDistance Then
                  If FindSuitablePointIntersectionCheck(PtIndPre, PtIndPost) Then
                     ReDim OutAreas(2)
                     If DivideAreaInToTwo(PtIndPre, PtIndPost, OutAreas(1), OutAreas(2), 1) Then
                        TotOutAreas = 2
                        OutAreas(1) = OutAreas(1).AddBoundaryPoints(AddedPointMinDistance)
                        OutAreas(2) = OutAreas(2).AddBoundaryPoints(AddedPointMinDistance)
                        OutAreas(1).Tag = "DO_FURTHER"
                        OutAreas(2).Tag = "DO_FURTHER"
                        Return OutAreas
                     End If
                  End If
               End If
            End If

         Next twotimes
         '''''''''''''''''''''''''''''''''''''''''''''''''''
Lbl_1:
         '0 90 and 90 angles.

         '''''''''''''''''''''''''''''''''''''''''''''''''''
         'Try two consequent 90 angles
         Dim ArrangedIndexesLen() As Integer = ArrangePointIndexWRTAngle(Lens)
         ' ArrangedIndexesLen(1) is the index with the smallest Lens value, which becomes the
         ' start of the right-angle scan. The first call only accepts a cut that leaves a piece
         ' with equal opposite side point counts; the second call accepts any valid cut.
         If Consecutive90Angles(ArrangedIndexesLen(1), Angles, OutAreas, TotOutAreas, True) Then
            MeshingDisplayFormShowing = False
            ' The undivided area and the pieces are handed to DisplayAreasForTesting with the
            ' display flag cleared first, the same pattern used inside Consecutive90Angles.
            DisplayAreasForTesting(1, Clone(), OutAreas, False, False, False)
            For Ictr As Integer = 1 To TotOutAreas
               OutAreas(Ictr).Tag = "DO_FURTHER"
            Next Ictr
            Return OutAreas
         ElseIf Consecutive90Angles(ArrangedIndexesLen(1), Angles, OutAreas, TotOutAreas, False) Then
            MeshingDisplayFormShowing = False
            DisplayAreasForTesting(1, Clone(), OutAreas, False, False, False)
            For Ictr As Integer = 1 To TotOutAreas
               OutAreas(Ictr).Tag = "DO_FURTHER"
            Next Ictr
            Return OutAreas
         End If

         '''''''''''''''''''''''''''''''''''''''''''''''''''

         'Return back area if did not divided.
         TotOutAreas = 1
         ' Fallback: a single clone of the input, so TotOutAreas = 1 tells the caller no division
         ' happened.
         ReDim OutAreas(1)
         OutAreas(1) = Clone()
         Return OutAreas

      End Function


      ''' <summary>
      ''' Counts boundary steps, not geometric lengths, between the four corners and returns True
      ''' when opposite sides have equal step counts. For 12 points with corners 1, 3, 7, 9: L1 = 2,
      ''' L2 = 4, L3 = 2, L4 = 12 - 9 + 1 = 4, so the result is True. Any outline without exactly
      ''' four corners returns False.
      ''' </summary>
      Friend Function FindRectangleN1N2Case() As Boolean
         'Try N1-N2 case where two long sides are parallel and two smaller sides are equal
         Dim Angles() As Double = InnerAngles(False)

         Dim TotalCorners As Integer
         Dim CornerData() As Integer = FindCorners(Angles, TotalCorners, False)
         If TotalCorners <> 4 Then
            Return False
         End If
         'Sides are CornerData(1)-CornerData(2), CornerData(2)-CornerData(3), CornerData(3)-CornerData(4), CornerData(4)-CornerData(1)

         Dim L1 As Integer = CornerData(2) - CornerData(1)
         Dim L2 As Integer = CornerData(3) - CornerData(2)
         Dim L3 As Integer = CornerData(4) - CornerData(3)
         ' The closing side wraps past the last point back to the first corner, hence TotalPoints
         ' - CornerData(4) + CornerData(1).
         Dim L4 As Integer = TotalPoints - CornerData(4) + CornerData(1)
         If L1 = L3 AndAlso L2 = L4 Then
            Return True
         Else
            Return False
         End If

      End Function

      ''' <summary>
      ''' Inserts inPt into the first edge it lies on. The point counts as on the edge when the
      ''' distances to both ends add up to the edge length within tolerance. Returns False without
      ''' changing the area if no edge holds the point, or if the point sits within tolerance of a
      ''' vertex reached during the scan, so an existing vertex is never duplicated.
      ''' </summary>
      Friend Function AddPointInAreaEdge(ByVal inPt As udtSpPoint) As Boolean
         Dim FoundPt As Boolean
         Dim ReqPt1 As Integer
         Dim ReqPt2 As Integer
         For ctr1 As Integer = 1 To TotalPoints
            ReqPt1 = ctr1
            ReqPt2 = ctr1 + 1
            If ReqPt2 > TotalPoints Then
               ReqPt2 = 1
            End If
            Dim TotLen As Double = (Points(ReqPt1) - Points(ReqPt2)).VectorLength()
            Dim PreLen As Double = (Points(ReqPt1) - inPt).VectorLength()
            Dim PostLen As Double = (Points(ReqPt2) - inPt).VectorLength()
            If PreLen < DimensionsLengthTol Then
               Return False
            End If
            If PostLen < DimensionsLengthTol Then
               Return False
            End If
            If Math.Abs(TotLen - PreLen - PostLen) < DimensionsLengthTol Then
               FoundPt = True
               ' The new list is one point longer. Points 1..ReqPt1 are copied, then inPt, then
               ' the rest, so inPt ends up between ReqPt1 and ReqPt2.
               Dim PList(TotalPoints + 1) As udtSpPoint
               For ctr2 As Integer = 1 To ReqPt1
                  PList(ctr2) = Points(ctr2).Clone
               Next ctr2
               ' On the closing edge (ReqPt1 = TotalPoints), inPt is appended last, which in ring
               ' order still lies between the last and the first point.
               PList(ReqPt1 + 1) = inPt.Clone

               Dim loopcounter = 0
               For ctr2 As Integer = ReqPt1 + 1 To TotalPoints
                  loopcounter = loopcounter + 1
                  PList(ReqPt1 + 1 + loopcounter) = Points(ctr2).Clone
               Next ctr2
               TotalPoints += 1
               ReDim Points(TotalPoints)
               For ctr2 As Integer = 1 To TotalPoints
                  Points(ctr2) = PList(ctr2).Clone
               Next ctr2
               Return True
            End If
         Next ctr1
         Return False
      End Function

      ''' <summary>
      ''' Walks the ring once from StartPt looking for two near-right angles (within 1 degree)
      ''' joined only by near-straight points, then cuts between the points just outside that pair.
      ''' The cut must also pass FindSuitablePointIntersectionCheck. When
      ''' TryEqualParallelEdgeSpacing is set, a cut is kept only if, after resampling at
      ''' RunMaxMeshSize, one piece passes FindRectangleN1N2Case; otherwise the scan continues. On
      ''' success Ans holds two resampled pieces and TotOutAreas is 2.
      ''' </summary>
      Friend Function Consecutive90Angles(ByVal StartPt As Integer, ByVal Angles() As Double, ByRef Ans() As udtSpArea, ByRef TotOutAreas As Integer, ByVal TryEqualParallelEdgeSpacing As Boolean) As Boolean 'Try to cut area between two 90
         Dim ctr As Integer = StartPt

         'The following code is to force meshing for cases where two pairs of edges make right angle
         'The short edges are adjacent. The long edges make an internal angle less than 180 degree
         Dim PreInd As Integer = ctr - 1
         Dim PostInd As Integer = ctr + 1
         If PreInd < 1 Then PreInd = TotalPoints
         If PostInd > TotalPoints Then PostInd = 1

         Dim Tolerance As Double = 1
         Do 'Search for 90, 180, 90 all starting with point StartPt
            Dim P1 As Integer = ctr
            If Math.Abs(Angles(P1) * 180 / Math.PI - 90) < Tolerance Then
               Dim PostInd1 As Integer = ctr + 1
               If PostInd1 > TotalPoints Then PostInd1 = 1
               Dim FindPt As Integer
               Do 'Start with 90 angle
                  FindPt = PostInd1
                  ' Between the two right angles only near-straight points (next branch) are
                  ' stepped over. Any other angle ends the forward scan from this point.
                  If Math.Abs(Angles(FindPt) * 180 / Math.PI - 90) < Tolerance Then 'Found another 90 angle - start adding up.
                     Dim NewPreInd As Integer = P1 - 1
                     Dim NewPostInd As Integer = FindPt + 1
                     If NewPreInd < 1 Then NewPreInd = TotalPoints
                     If NewPostInd > TotalPoints Then NewPostInd = 1
                     Dim foundPtBool As Boolean = False
                     ' The points just outside the right-angle pair must themselves be more than 1
                     ' degree off 90; otherwise no cut is attempted from this pair.
                     If Math.Abs(Angles(NewPreInd) * 180 / Math.PI - 90) > 1 AndAlso Math.Abs(Angles(NewPostInd) * 180 / Math.PI - 90) > 1 Then
                        foundPtBool = FindSuitablePointIntersectionCheck(NewPreInd, NewPostInd)
                     End If
                     If foundPtBool Then
                        ReDim Ans(2) 'Can not reuse Ans for divideAreaInToTwo
                        If DivideAreaInToTwo(NewPreInd, NewPostInd, Ans(1), Ans(2), 1) Then
                           If TryEqualParallelEdgeSpacing Then
                              MeshingDisplayFormShowing = False
                              DisplayAreasForTesting(1, Clone(), Ans, False, False, False)
                              Ans(1) = Ans(1).AddBoundaryPoints(RunMaxMeshSize)
                              Ans(2) = Ans(2).AddBoundaryPoints(RunMaxMeshSize)
                              If Not Ans(1).FindRectangleN1N2Case AndAlso Not Ans(2).FindRectangleN1N2Case Then
                                 ' The cut gives no equal-sided piece, so the search continues
                                 ' forward past this pair instead of returning.
                                 GoTo Lbl_CheckBelow
                              End If
                              TotOutAreas = 2
                              Return True
                           End If
                           MeshingDisplayFormShowing = False
                           DisplayAreasForTesting(1, Clone(), Ans, False, False, False)
                           TotOutAreas = 2
                           Ans(1) = Ans(1).AddBoundaryPoints(RunMaxMeshSize)
                           Ans(2) = Ans(2).AddBoundaryPoints(RunMaxMeshSize)
                           Return True
                        End If
                     End If
                  ElseIf Math.Abs(Angles(FindPt) * 180 / Math.PI - 180) < 1 Then
                  Else
                     Exit Do
                  End If
Lbl_CheckBelow:
                  PostInd1 += 1
                  If PostInd1 > TotalPoints Then PostInd1 = 1
               Loop Until PostInd1 = PreInd
               ' The backward scan, the mirror image of the forward one, runs only for StartPt
               ' itself and not for later points of the outer walk.
               If P1 = StartPt Then
                  Dim PreInd1 As Integer = ctr - 1
                  If PreInd1 < 1 Then PreInd1 = TotalPoints
                  Do 'Start with 90 angle
                     FindPt = PreInd1
                     If Math.Abs(Angles(FindPt) * 180 / Math.PI - 90) < Tolerance Then 'Found another 90 angle - start adding up.
                        Dim NewPreInd As Integer = FindPt - 1
                        Dim NewPostInd As Integer = P1 + 1
                        If NewPreInd < 1 Then NewPreInd = TotalPoints
                        If NewPostInd > TotalPoints Then NewPostInd = 1
                        Dim foundPtBool As Boolean = False
                        If Math.Abs(Angles(NewPostInd) * 180 / Math.PI - 90) > 1 AndAlso Math.Abs(Angles(NewPreInd) * 180 / Math.PI - 90) > 1 Then
                           ' The arguments are swapped relative to the forward case, so the chord
                           ' is checked from the point after P1 to the point before the found
                           ' right angle.
                           foundPtBool = FindSuitablePointIntersectionCheck(NewPostInd, NewPreInd)
                        End If

                        If foundPtBool Then
                           ReDim Ans(2) 'Can not reuse Ans for divideAreaInToTwo
                           If DivideAreaInToTwo(NewPostInd, NewPreInd, Ans(1), Ans(2), 1) Then
                              If TryEqualParallelEdgeSpacing Then
                                 Ans(1) = Ans(1).AddBoundaryPoints(RunMaxMeshSize)
                                 Ans(2) = Ans(2).AddBoundaryPoints(RunMaxMeshSize)
                                 MeshingDisplayFormShowing = False
                                 DisplayAreasForTesting(1, Clone(), Ans, False, False, False)
                                 If Not Ans(1).FindRectangleN1N2Case AndAlso Not Ans(2).FindRectangleN1N2Case Then
                                    GoTo Lbl_CheckBelow1
                                 End If
                                 TotOutAreas = 2
                                 Return True
                              End If
                              MeshingDisplayFormShowing = False
                              DisplayAreasForTesting(1, Clone(), Ans, False, False, False)
                              TotOutAreas = 2
                              Ans(1) = Ans(1).AddBoundaryPoints(RunMaxMeshSize)
                              Ans(2) = Ans(2).AddBoundaryPoints(RunMaxMeshSize)
                              Return True
                           End If
                        End If
                     ElseIf Math.Abs(Angles(FindPt) * 180 / Math.PI - 180) < 1 Then
                     Else
                        Exit Do
                     End If
Lbl_CheckBelow1:
                     PreInd1 -= 1
                     If PreInd1 < 1 Then PreInd1 = TotalPoints
                  Loop Until PreInd1 = PostInd
               End If

            End If

            ' Advance the outer walk with wrap-around; it ends after visiting every point once.
            ctr += 1
            If ctr > TotalPoints Then ctr = 1
         Loop Until ctr = StartPt
         ' No cut found. Ans may already have been reallocated by a failed attempt, so its
         ' contents should not be used after a False return.
         Return False

      End Function

      ''' <summary>
      ''' Repeatedly drops points whose inner angle is within 0.1 degree of zero, meaning spikes
      ''' where the outline doubles back, and recomputes angles after each pass, until a pass
      ''' removes nothing. The pass count is capped at TotalPoints; when the cap is reached, an
      ''' unchanged clone of the original area is returned instead.
      ''' </summary>
      Friend Function CleanZeroAngles() As udtSpArea
         Dim InAreaBefore As udtSpArea = Me.Clone
         Dim itern As Integer
         Do
            itern += 1
            If itern > TotalPoints Then
               Return Clone()
            End If
            Dim Angles() As Double = InAreaBefore.InnerAngles(False)
            Dim InAreaAfter As udtSpArea = InAreaBefore.Clone
            ' Kept points are compacted into InAreaAfter from index 1. Each write index is never
            ' greater than the read index, and entries past the new TotalPoints are simply
            ' ignored.
            InAreaAfter.TotalPoints = 0
            For ctr1 As Integer = 1 To InAreaBefore.TotalPoints
               If Math.Abs(Angles(ctr1) * 180 / Math.PI - 0) > 0.1 Then
                  InAreaAfter.TotalPoints += 1
                  InAreaAfter.Points(InAreaAfter.TotalPoints) = InAreaBefore.Points(ctr1).Clone
               Else
                  ctr1 += 0
               End If
            Next ctr1
            If InAreaAfter.TotalPoints = InAreaBefore.TotalPoints Then
               Return InAreaBefore
            Else
               InAreaBefore = InAreaAfter.Clone
            End If
         Loop
      End Function

      ''' <summary>
      ''' Returns the indices 1..TotalPoints ordered by ascending value in the given array. It is
      ''' used for both angles and edge lengths, and slot 0 stays 0. Array.Sort is not stable, so
      ''' the order among equal values is not fixed.
      ''' </summary>
      Friend Function ArrangePointIndexWRTAngle(ByVal Angles() As Double) As Integer()
         Dim ArrangedIndex(TotalPoints) As Integer
         Dim ArrangedAngles(TotalPoints) As Double
         For ctr1 As Integer = 1 To TotalPoints
            ArrangedIndex(ctr1) = ctr1
            ArrangedAngles(ctr1) = Angles(ctr1)
         Next
         ' The keys and items are sorted together from index 1 over TotalPoints entries, so slot 0
         ' of both arrays stays outside the sort.
         Array.Sort(ArrangedAngles, ArrangedIndex, 1, TotalPoints)
         Return ArrangedIndex
      End Function

      ''' <summary>
      ''' Cuts the ring along the chord between two point indices. OutArea2 takes points
      ''' IndexMin..IndexMax, and OutArea1 takes 1..IndexMin followed by IndexMax..TotalPoints; both
      ''' pieces include the chord ends. For 10 points cut at 3 and 7, OutArea2 is 3,4,5,6,7 and
      ''' OutArea1 is 1,2,3,7,8,9,10. Returns False, leaving the outputs unusable, if the ends are
      ''' too close or the area checks fail.
      ''' </summary>
      Friend Function DivideAreaInToTwo(ByVal PointID1 As Integer, ByVal PointID2 As Integer, ByRef OutArea1 As udtSpArea, ByRef OutArea2 As udtSpArea, Optional ByVal MinimumLimit As Integer = 2) As Boolean
         ' The ends must be more than MinimumLimit steps apart both ways around the ring. With 10
         ' points and limit 2, indices 2 and 5 pass (3 and 7 steps), but 1 and 9 fail (10 - 8 =
         ' 2).
         If Math.Abs(PointID1 - PointID2) <= MinimumLimit OrElse TotalPoints - Math.Abs(PointID1 - PointID2) <= MinimumLimit Then
            Return False
         End If
         ' Point 1 is also barred from pairing with the last or second-last point, even under
         ' MinimumLimit 1. With 10 points, 1 and 9 pass the first test at limit 1 (gap 2) but are
         ' rejected here.
         If PointID1 = 1 Then
            If PointID2 = TotalPoints OrElse PointID2 = TotalPoints - 1 Then
               Return False
            End If
         End If
         If PointID2 = 1 Then
            If PointID1 = TotalPoints OrElse PointID1 = TotalPoints - 1 Then
               Return False
            End If
         End If
         OutArea1.Initialize()
         OutArea2.Initialize()
         Dim IndexMin As Integer = Math.Min(PointID1, PointID2)
         Dim IndexMax As Integer = Math.Max(PointID1, PointID2)
         Dim PointCntr As Integer = 0
         For CreateInternalArea As Integer = IndexMin To IndexMax
            PointCntr += 1
         Next CreateInternalArea
         ReDim OutArea2.Points(PointCntr)
         OutArea2.TotalPoints = PointCntr
         PointCntr = 0
         For CreateInternalArea As Integer = IndexMin To IndexMax
            PointCntr += 1
            OutArea2.Points(PointCntr) = Points(CreateInternalArea).Clone
         Next CreateInternalArea

         ' OutArea1's size is IndexMin plus TotalPoints - IndexMax + 1; for 10 points cut at 3 and
         ' 7, that is 3 + 4 = 7.
         PointCntr = IndexMin
         For CreateInternalArea As Integer = IndexMax To TotalPoints
            PointCntr += 1
         Next CreateInternalArea
         ReDim OutArea1.Points(PointCntr)
         OutArea1.TotalPoints = PointCntr
         PointCntr = 0
         For CreateInternalArea As Integer = 1 To IndexMin
            PointCntr += 1
            OutArea1.Points(PointCntr) = Points(CreateInternalArea).Clone
         Next CreateInternalArea
         For CreateInternalArea As Integer = IndexMax To TotalPoints
            PointCntr += 1
            OutArea1.Points(PointCntr) = Points(CreateInternalArea).Clone
         Next CreateInternalArea
         Dim ArealArea1 As Double = OutArea1.CalculateAreaXY(False)
         ' A piece with near-zero area means the chord runs along the boundary.
         If ArealArea1 < Dimensions.LengthTol * 2 Then
            Return False
         End If
         Dim ArealArea2 As Double = OutArea2.CalculateAreaXY(False)
         If ArealArea2 < Dimensions.LengthTol * 2 Then
            Return False
         End If
         ' The two pieces must add up to the stored GeometryArea, so a chord that leaves the
         ' polygon is rejected. The area must have been set on this instance beforehand.
         If Math.Abs(GeometryArea - ArealArea1 - ArealArea2) > Dimensions.LengthTol * 2 Then
            Return False
         End If

         ' Original vertices lying on a piece's edges, such as points on the chord, are inserted
         ' into that piece; AddPointInAreaEdge returns False for points already present or not on
         ' any edge.
         For CreateInternalArea As Integer = 1 To TotalPoints
            OutArea1.AddPointInAreaEdge(Points(CreateInternalArea))
            OutArea2.AddPointInAreaEdge(Points(CreateInternalArea))
         Next CreateInternalArea
         OutArea1 = OutArea1.CleanZeroAngles()
         OutArea2 = OutArea2.CleanZeroAngles()
         Return True
      End Function


      ''' <summary>
      ''' Builds a new area whose edges are split into equal segments no longer than step_size. Each
      ''' original vertex is kept and followed by the interior split points of its outgoing edge.
      ''' The result holds only TotalPoints and Points; other fields keep their defaults.
      ''' </summary>
      Friend Function AddBoundaryPoints(ByVal step_size As Double) As udtSpArea
         Dim step_size_counter As Integer = 1
         Dim AddPointAtEdge(TotalPoints) As Integer
         For OuterPtsCounter As Integer = 1 To TotalPoints
            Dim EdgeLengthsp0p1 As Double
            Dim PtFromIndex As Integer = OuterPtsCounter
            Dim PtToIndex As Integer = OuterPtsCounter + 1
            If PtToIndex > TotalPoints Then PtToIndex = 1
            EdgeLengthsp0p1 = Math.Sqrt((Points(PtFromIndex).X - Points(PtToIndex).X) ^ 2 +
                                        (Points(PtFromIndex).Y - Points(PtToIndex).Y) ^ 2)
            Dim TotalStepsEdge As Integer
            ' Edges no longer than one step stay as a single segment, which adds no interior
            ' points.
            If EdgeLengthsp0p1 / step_size <= step_size_counter Then
               TotalStepsEdge = step_size_counter
            Else
               ' The 0.999 factor keeps exact multiples from gaining an extra segment. Length 9
               ' with step 3 gives Int(2.997) + 1 = 3 segments of 3, and length 10 with step 3
               ' gives Int(3.33) + 1 = 4 segments of 2.5.
               TotalStepsEdge = Int((0.999) * EdgeLengthsp0p1 / step_size)
               TotalStepsEdge += 1
            End If
            If TotalStepsEdge < step_size_counter Then
               TotalStepsEdge = step_size_counter
            End If
            AddPointAtEdge(OuterPtsCounter) = TotalStepsEdge
         Next OuterPtsCounter

         Dim OutArea As udtSpArea

         Dim TotalPointsCuurentArea As Integer = 0
         For CalcNewTotalPoints As Integer = 1 To TotalPoints
            ' Each edge contributes its segment count: one original vertex plus segments - 1
            ' interior points.
            TotalPointsCuurentArea += AddPointAtEdge(CalcNewTotalPoints)
         Next CalcNewTotalPoints

         OutArea.TotalPoints = TotalPointsCuurentArea
         ReDim OutArea.Points(TotalPointsCuurentArea)
         TotalPointsCuurentArea = 0
         For OuterPtsCounter As Integer = 1 To TotalPoints
            TotalPointsCuurentArea += 1
            OutArea.Points(TotalPointsCuurentArea) = Points(OuterPtsCounter).Clone()
            Dim PositionInsideArea As Integer = OuterPtsCounter
            Dim PositionInsideAreaPlus As Integer = OuterPtsCounter + 1
            If PositionInsideAreaPlus > TotalPoints Then PositionInsideAreaPlus = 1
            Dim X0FinArea As Double = Points(PositionInsideArea).X
            Dim Y0FinArea As Double = Points(PositionInsideArea).Y
            Dim X1FinArea As Double = Points(PositionInsideAreaPlus).X
            Dim Y1FinArea As Double = Points(PositionInsideAreaPlus).Y
            ' Interior points are evenly spaced by linear interpolation. Only X and Y are assigned
            ' on them.
            For CntrPt As Integer = 1 To AddPointAtEdge(OuterPtsCounter) - 1
               TotalPointsCuurentArea += 1
               OutArea.Points(TotalPointsCuurentArea).X = X0FinArea + ((CntrPt / AddPointAtEdge(OuterPtsCounter)) * (X1FinArea - X0FinArea))
               OutArea.Points(TotalPointsCuurentArea).Y = Y0FinArea + ((CntrPt / AddPointAtEdge(OuterPtsCounter)) * (Y1FinArea - Y0FinArea))
            Next CntrPt
         Next OuterPtsCounter
         Return OutArea
      End Function

      ''' <summary>
      ''' Returns, in ring order, the indices of points whose angle differs from 180 degrees by at
      ''' least 5 degrees, or 7 when Relax is set. The result is 1-based and sized to TotalCorners.
      ''' For angles 90, 180, 90, 179, 90, 90 the corners are 1, 3, 5, 6, because 179 falls inside
      ''' the tolerance.
      ''' </summary>
      Friend Function FindCorners(ByVal Angles() As Double, ByRef TotalCorners As Integer, Optional ByVal Relax As Boolean = False) As Integer()
         TotalCorners = 0

         Dim AngleTol As Double
         AngleTol = 5
         If Relax Then AngleTol = 7
         Dim CornerData(TotalPoints) As Integer
         For PtLoop As Integer = 1 To TotalPoints
            If Not (Math.Abs(Angles(PtLoop) * 180 / Math.PI - 180) < AngleTol) Then
               TotalCorners += 1
               CornerData(TotalCorners) = PtLoop
            End If
         Next PtLoop
         ReDim Preserve CornerData(TotalCorners)
         Return CornerData
      End Function

      ''' <summary>
      ''' Splits an area of at least five points by fanning from one vertex. If the two lengths
      ''' entries at that vertex and at ind5 match within LengthTol, the result is three triangles.
      ''' Otherwise it is one triangle on the side of the shorter entry plus a quadrilateral. The
      ''' return value is always True; the output pieces carry no Tag.
      ''' </summary>
      Friend Function DivideRectagelWith5Points(ByRef outAreas() As udtSpArea, ByVal Angles() As Double, lengths() As Double) As Boolean
         ' This takes position 5 of the ascending angle order, which for a five-point area is its
         ' largest angle.
         Dim minangInd As Integer = ArrangePointIndexWRTAngle(Angles)(5)

         Dim ind2 As Integer = minangInd + 1
         If ind2 > TotalPoints Then ind2 = 1
         Dim ind3 As Integer = ind2 + 1
         If ind3 > TotalPoints Then ind3 = 1
         Dim ind4 As Integer = ind3 + 1
         If ind4 > TotalPoints Then ind4 = 1
         Dim ind5 As Integer = ind4 + 1
         If ind5 > TotalPoints Then ind5 = 1

         ' For five points the fan from the chosen vertex covers the whole outline: triangles
         ' (m,2,3), (m,3,4) and (m,4,5), where 2 to 5 stand for ind2 to ind5.
         If Math.Abs(lengths(minangInd) - lengths(ind5)) < modMesh.Dimensions.LengthTol Then
            ReDim outAreas(3)

            outAreas(1).TotalPoints = 3
            ReDim outAreas(1).Points(3)
            outAreas(1).Points(1) = Points(minangInd).Clone
            outAreas(1).Points(2) = Points(ind2).Clone
            outAreas(1).Points(3) = Points(ind3).Clone

            outAreas(2).TotalPoints = 3
            ReDim outAreas(2).Points(3)
            outAreas(2).Points(1) = Points(minangInd).Clone
            outAreas(2).Points(2) = Points(ind3).Clone
            outAreas(2).Points(3) = Points(ind4).Clone

            outAreas(3).TotalPoints = 3
            ReDim outAreas(3).Points(3)
            outAreas(3).Points(1) = Points(minangInd).Clone
            outAreas(3).Points(2) = Points(ind4).Clone
            outAreas(3).Points(3) = Points(ind5).Clone
         Else
            ' The triangle is cut off on the ind2/ind3 side when lengths(ind5) is the larger
            ' entry, and on the ind4/ind5 side otherwise; the quadrilateral takes the remaining
            ' three points with the chosen vertex.
            If lengths(ind5) > lengths(minangInd) Then
               ReDim outAreas(2)
               outAreas(1).TotalPoints = 3
               ReDim outAreas(1).Points(3)
               outAreas(1).Points(1) = Points(minangInd).Clone
               outAreas(1).Points(2) = Points(ind2).Clone
               outAreas(1).Points(3) = Points(ind3).Clone

               outAreas(2).TotalPoints = 4
               ReDim outAreas(2).Points(4)
               outAreas(2).Points(1) = Points(minangInd).Clone
               outAreas(2).Points(2) = Points(ind3).Clone
               outAreas(2).Points(3) = Points(ind4).Clone
               outAreas(2).Points(4) = Points(ind5).Clone
            Else
               ReDim outAreas(2)
               outAreas(1).TotalPoints = 3
               ReDim outAreas(1).Points(3)
               outAreas(1).Points(1) = Points(minangInd).Clone
               outAreas(1).Points(2) = Points(ind4).Clone
               outAreas(1).Points(3) = Points(ind5).Clone

               outAreas(2).TotalPoints = 4
               ReDim outAreas(2).Points(4)
               outAreas(2).Points(1) = Points(minangInd).Clone
               outAreas(2).Points(2) = Points(ind2).Clone
               outAreas(2).Points(3) = Points(ind3).Clone
               outAreas(2).Points(4) = Points(ind4).Clone
            End If
         End If
         Return True
      End Function

   End Structure


End Module
