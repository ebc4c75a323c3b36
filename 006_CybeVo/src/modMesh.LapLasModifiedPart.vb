' Smooths mesh points tagged FREE by moving each toward, or in the localized variant away from,
' the mean of its neighbours. Each move is then backed off in tenths until every triangle or
' quadrilateral around the point keeps all its corner angles between 21 and 149 degrees. Pts is
' changed in place. pts1(P) lists the neighbour point numbers of point P and pts2(P) the area
' numbers that contain it, and all arrays are used from index 1. LapLasModifiedPart first runs two
' sweeps that can pull the only free corner of a quadrilateral away from a very small opposite
' angle, then one plain smoothing sweep; LapLasModifiedPart_Localized runs a single sweep. Each
' function shows the mesh through DisplayLinesAreas before and after its sweeps.
Option Strict Off
Option Explicit On

Imports zenvoTiaLL
Imports VB = Microsoft.VisualBasic

Partial Module modMesh
    ''' <summary>
    ''' Returns True in every path. The neighbour and area lists are read without range checks, so
    ''' for every free point they must hold valid 1-based indices into Pts and Areas. With
    ''' NoFirstCheck set, both first-phase sweeps are skipped, including the sliver repair and its
    ''' smoothing, and only the second smoothing sweep runs.
    ''' </summary>
    Private Function LapLasModifiedPart(
                ByVal tOtPts As Integer,
                ByRef Pts() As modStrRalladorUtil.udtSpPoint,
                ByVal pts1() As modStrRalladorUtil.UdtIntegerIndex,
                ByVal pts2() As modStrRalladorUtil.UdtIntegerIndex,
                ByVal TotAreas As Integer,
                ByVal Areas() As modStrRalladorUtil.udtSpArea,
                Optional ByVal NoFirstCheck As Boolean = False) As Boolean

        ' Corner point numbers of the area being scanned, from index 1; for a triangle the fourth
        ' entry repeats the first.
        Dim PointNumbers(4) As Integer
        Dim Angles(4) As Double
        Dim N1 As Double
        Dim N2 As Double

        ' Number of first-phase sweeps over all points; the second sweep sees the positions left
        ' by the first.
        Const NumberOfIterarion As Integer = 2

        Dim NewStartPointX As Double
        Dim NewStartPointY As Double

        Dim Ax2 As Double
        Dim Ay2 As Double

        Dim Xc As Double
        Dim Yc As Double

        Dim DD As Double
        Dim D1 As Double
        Dim AngStart As Double

        Dim NumberOfAreas As Integer

        Dim TotAngleWarningMax As Double
        Dim TotAngleWarningMin As Double
        Dim MinAngle As Double

        Dim Jump As Double

        Dim P1 As Integer
        Dim P2 As Integer
        Dim A1 As Integer
        Dim i As Integer
        Dim A2 As Integer
        Dim PA4 As Integer
        Dim LastStep As Integer
        Dim i1 As Integer

        Dim p11 As Integer
        Dim p22 As Integer
        Dim P3 As Integer
        Dim p44 As Integer

        Dim Angle11 As Double
        Dim Angle22 As Double
        Dim Angle33 As Double
        Dim Angle44 As Double

        ' Bounds in degrees for the acceptance test; each comparison converts them to radians.
        TotAngleWarningMax = 149
        TotAngleWarningMin = 21

        ' Ls is passed to every display with only its zero element.
        Dim Ls(0) As udtSpLine

        Dim TotNeighbors As Integer
        Dim TotNeighbors2 As Integer

        Dim Ok As Boolean

        MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, Ls, Pts, "Before Laplas part 1", True)
        MeshingDisplayFormShowing = False

        If Not NoFirstCheck Then
            For A1 = 1 To NumberOfIterarion

                ' Points are visited in index order, so a point's mean uses neighbours already
                ' moved earlier in the same sweep.
                For P1 = 1 To tOtPts
                    ' tag2 is cleared for every visited point and set only when the repair below
                    ' moves the point; nothing in this function reads it back.
                    Pts(P1).tag2 = ""

                    If Pts(P1).Tag = "FREE" Then
                        ' MinAngle is 11 degrees in radians. AngStart serves here as a length
                        ' factor of 1.11 and is later reused to hold a direction.
                        MinAngle = 11 * System.Math.PI / 180.0#
                        AngStart = 1.11

                        ' Scans every area, not only those listed in pts2, to find quadrilaterals
                        ' with P1 as a corner.
                        For NumberOfAreas = 1 To TotAreas
                            PointNumbers(1) = Areas(NumberOfAreas).Points(1).n
                            PointNumbers(2) = Areas(NumberOfAreas).Points(2).n
                            PointNumbers(3) = Areas(NumberOfAreas).Points(3).n

                            If Areas(NumberOfAreas).TotalPoints = 4 Then
                                PointNumbers(4) = Areas(NumberOfAreas).Points(4).n
                            Else
                                ' Repeating the first corner lets the membership test below treat
                                ' triangles and quadrilaterals alike.
                                PointNumbers(4) = Areas(NumberOfAreas).Points(1).n
                            End If

                            ' True when P1 is any corner of this area.
                            If Not (
                                      PointNumbers(1) <> P1 And
                                      PointNumbers(2) <> P1 And
                                      PointNumbers(3) <> P1 And
                                      PointNumbers(4) <> P1) Then
                                ' Only quadrilaterals are examined; triangles go on to the next
                                ' area.
                                If Areas(NumberOfAreas).TotalPoints <> 3 Then
                                    ' Each angle is taken at one corner between its two neighbours
                                    ' around the quadrilateral, with that corner passed first to
                                    ' d_angle.
                                    Angles(1) = d_angle(Pts(PointNumbers(1)).X, Pts(PointNumbers(1)).Y, Pts(PointNumbers(2)).X, Pts(PointNumbers(2)).Y, Pts(PointNumbers(4)).X, Pts(PointNumbers(4)).Y)
                                    Angles(2) = d_angle(Pts(PointNumbers(2)).X, Pts(PointNumbers(2)).Y, Pts(PointNumbers(3)).X, Pts(PointNumbers(3)).Y, Pts(PointNumbers(1)).X, Pts(PointNumbers(1)).Y)
                                    Angles(3) = d_angle(Pts(PointNumbers(3)).X, Pts(PointNumbers(3)).Y, Pts(PointNumbers(4)).X, Pts(PointNumbers(4)).Y, Pts(PointNumbers(2)).X, Pts(PointNumbers(2)).Y)
                                    Angles(4) = d_angle(Pts(PointNumbers(4)).X, Pts(PointNumbers(4)).Y, Pts(PointNumbers(1)).X, Pts(PointNumbers(1)).Y, Pts(PointNumbers(3)).X, Pts(PointNumbers(3)).Y)

                                    ' At least one corner angle is at most 11 degrees. From here
                                    ' P1 leaves the area scan and skips smoothing for this sweep,
                                    ' either after being moved below or at the jump further down.
                                    If Not (Angles(1) > MinAngle And Angles(2) > MinAngle And Angles(3) > MinAngle And Angles(4) > MinAngle) Then
                                        ' Repair applies only when P1 is corner 1 and the only
                                        ' free corner; the angle that matters is the opposite one,
                                        ' at corner 3.
                                        If PointNumbers(1) = P1 And Pts(PointNumbers(1)).Tag = "FREE" And Pts(PointNumbers(2)).Tag <> "FREE" And Pts(PointNumbers(3)).Tag <> "FREE" And Pts(PointNumbers(4)).Tag <> "FREE" Then
                                            If Angles(3) <= MinAngle Then
                                                Pts(P1).tag2 = "must_not_be_moved"
                                                ' DD is half the small angle at corner 3, and D1 is
                                                ' the direction of the edge from corner 3 to corner
                                                ' 4, so DD + D1 is that edge turned by half the
                                                ' angle.
                                                DD = Angles(3) / 2
                                                D1 = Atan2(Pts(PointNumbers(4)).Y - Pts(PointNumbers(3)).Y, Pts(PointNumbers(4)).X - Pts(PointNumbers(3)).X)
                                                ' N2 and N1 are the Y and X offsets from corner 3 to
                                                ' the midpoint of corners 1 and 4, so Jump is that
                                                ' midpoint's distance from corner 3.
                                                N2 = Pts(PointNumbers(3)).Y - (Pts(PointNumbers(1)).Y + Pts(PointNumbers(4)).Y) / 2
                                                N1 = Pts(PointNumbers(3)).X - (Pts(PointNumbers(1)).X + Pts(PointNumbers(4)).X) / 2
                                                Jump = Hypot(N2, N1)
                                                ' P1 is placed 1.11 times that distance from corner
                                                ' 3 along the turned direction. For example, a 10
                                                ' degree angle turns the edge by 5 degrees, and a
                                                ' midpoint 10 units away puts P1 11.1 units from
                                                ' corner 3.
                                                Pts(PointNumbers(1)).X = Pts(PointNumbers(3)).X + Jump * AngStart * System.Math.Cos(DD + D1)
                                                Pts(PointNumbers(1)).Y = Pts(PointNumbers(3)).Y + Jump * AngStart * System.Math.Sin(DD + D1)
                                                GoTo Nxt
                                            End If
                                        ElseIf PointNumbers(2) = P1 And Pts(PointNumbers(2)).Tag = "FREE" And Pts(PointNumbers(3)).Tag <> "FREE" And Pts(PointNumbers(4)).Tag <> "FREE" And Pts(PointNumbers(1)).Tag <> "FREE" Then
                                            ' Corner 2 case: the small angle is at corner 4, D1
                                            ' runs from corner 4 to corner 1, and the midpoint is
                                            ' of corners 2 and 1.
                                            If Angles(4) <= MinAngle Then
                                                Pts(P1).tag2 = "must_not_be_moved"
                                                DD = Angles(4) / 2
                                                D1 = Atan2(Pts(PointNumbers(1)).Y - Pts(PointNumbers(4)).Y, Pts(PointNumbers(1)).X - Pts(PointNumbers(4)).X)
                                                N2 = Pts(PointNumbers(4)).Y - (Pts(PointNumbers(2)).Y + Pts(PointNumbers(1)).Y) / 2
                                                N1 = Pts(PointNumbers(4)).X - (Pts(PointNumbers(2)).X + Pts(PointNumbers(1)).X) / 2
                                                Jump = Hypot(N2, N1)
                                                Pts(PointNumbers(2)).X = Pts(PointNumbers(4)).X + Jump * AngStart * System.Math.Cos(DD + D1)
                                                Pts(PointNumbers(2)).Y = Pts(PointNumbers(4)).Y + Jump * AngStart * System.Math.Sin(DD + D1)
                                                GoTo Nxt
                                            End If
                                        ElseIf PointNumbers(3) = P1 And Pts(PointNumbers(3)).Tag = "FREE" And Pts(PointNumbers(4)).Tag <> "FREE" And Pts(PointNumbers(1)).Tag <> "FREE" And
                                               Pts(PointNumbers(2)).Tag <> "FREE" Then
                                            ' Corner 3 case: the small angle is at corner 1, D1
                                            ' runs from corner 1 to corner 2, and the midpoint is
                                            ' of corners 3 and 2.
                                            If Angles(1) <= MinAngle Then
                                                Pts(P1).tag2 = "must_not_be_moved"
                                                DD = Angles(1) / 2
                                                D1 = Atan2(Pts(PointNumbers(2)).Y - Pts(PointNumbers(1)).Y, Pts(PointNumbers(2)).X - Pts(PointNumbers(1)).X)
                                                N2 = Pts(PointNumbers(1)).Y - (Pts(PointNumbers(3)).Y + Pts(PointNumbers(2)).Y) / 2
                                                N1 = Pts(PointNumbers(1)).X - (Pts(PointNumbers(3)).X + Pts(PointNumbers(2)).X) / 2
                                                Jump = Hypot(N2, N1)
                                                Pts(PointNumbers(3)).X = Pts(PointNumbers(1)).X + Jump * AngStart * System.Math.Cos(DD + D1)
                                                Pts(PointNumbers(3)).Y = Pts(PointNumbers(1)).Y + Jump * AngStart * System.Math.Sin(DD + D1)
                                                GoTo Nxt
                                            End If
                                        ElseIf PointNumbers(4) = P1 And Pts(PointNumbers(4)).Tag = "FREE" And Pts(PointNumbers(1)).Tag <> "FREE" And Pts(PointNumbers(2)).Tag <> "FREE" And
                                               Pts(PointNumbers(3)).Tag <> "FREE" Then
                                            ' Corner 4 case: the small angle is at corner 2, D1
                                            ' runs from corner 2 to corner 3, and the midpoint is
                                            ' of corners 4 and 3; this branch reaches the jump
                                            ' after it rather than one of its own.
                                            If Angles(2) <= MinAngle Then
                                                Pts(P1).tag2 = "must_not_be_moved"
                                                DD = Angles(2) / 2
                                                D1 = Atan2(Pts(PointNumbers(3)).Y - Pts(PointNumbers(2)).Y, Pts(PointNumbers(3)).X - Pts(PointNumbers(2)).X)
                                                N2 = Pts(PointNumbers(2)).Y - (Pts(PointNumbers(4)).Y + Pts(PointNumbers(3)).Y) / 2
                                                N1 = Pts(PointNumbers(2)).X - (Pts(PointNumbers(4)).X + Pts(PointNumbers(3)).X) / 2
                                                Jump = Hypot(N2, N1)
                                                Pts(PointNumbers(4)).X = Pts(PointNumbers(2)).X + Jump * AngStart * System.Math.Cos(DD + D1)
                                                Pts(PointNumbers(4)).Y = Pts(PointNumbers(2)).Y + Jump * AngStart * System.Math.Sin(DD + D1)
                                            End If
                                        End If
                                        ' Reached when a small angle exists but no repair matched,
                                        ' and after the corner-4 repair; P1 then keeps its place
                                        ' for the rest of this sweep.
                                        GoTo Nxt
                                    End If
                                End If
                            End If
                        Next

                        ' Old position, kept for the backing-off steps and the fallback.
                        Ax2 = Pts(P1).X
                        Ay2 = Pts(P1).Y

                        N2 = 0.0#
                        N1 = 0.0#

                        Dim tw As Double
                        tw = 0.0#

                        ' Every neighbour weighs 1, so tw ends as the neighbour count and the sums
                        ' become the plain mean. Here N2 carries X and N1 carries Y.
                        For i = 1 To pts1(P1).Total
                            Dim N5 As Double

                            N5 = 1.0#
                            If N5 = 0.0# Then N5 = 1.0#

                            N2 = N2 + Pts(pts1(P1).Value(i)).X * N5
                            N1 = N1 + Pts(pts1(P1).Value(i)).Y * N5
                            tw = tw + N5

                        Next

                        N2 = N2 / tw
                        N1 = N1 / tw

                        ' Jump is the length of the move from the old position to the mean and
                        ' AngStart its direction. For example, old (0,0) and mean (2,0) give Jump
                        ' 2 and direction 0.
                        Jump = Hypot(N1 - Ay2, N2 - Ax2)
                        AngStart = Atan2(N1 - Ay2, N2 - Ax2)
                        A2 = pts2(P1).Total

                        ' The full move to the mean is tried first.
                        Pts(P1).X = N2
                        Pts(P1).Y = N1

                        LastStep = 0
                        ' Tries fractions 1.0, 0.9, ..., 0.1 of the move: each pass checks the
                        ' current position, then sets the next smaller one. In the example the X
                        ' values tried are 2, 1.8, ..., 0.2.
                        For PA4 = 9 To LastStep Step -1
                            Ok = True

                            ' Checks every area listed around P1; one bad corner in any of them
                            ' rejects the position.
                            For i = 1 To A2
                                i1 = pts2(P1).Value(i)
                                p11 = Areas(i1).Points(1).n
                                p22 = Areas(i1).Points(2).n
                                P3 = Areas(i1).Points(3).n

                                ' A quadrilateral is checked at all four corners, each between its
                                ' two neighbours in corner order.
                                If Areas(i1).TotalPoints = 4 Then
                                    p44 = Areas(i1).Points(4).n
                                    Angle11 = d_angle(Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y, Pts(p44).X, Pts(p44).Y)
                                    Angle22 = d_angle(Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y)
                                    Angle33 = d_angle(Pts(P3).X, Pts(P3).Y, Pts(p44).X, Pts(p44).Y, Pts(p22).X, Pts(p22).Y)
                                    Angle44 = d_angle(Pts(p44).X, Pts(p44).Y, Pts(p11).X, Pts(p11).Y, Pts(P3).X, Pts(P3).Y)
                                Else
                                    ' For a triangle the fourth angle repeats the first, so the
                                    ' shared test covers three corners.
                                    p44 = Areas(i1).Points(1).n
                                    Angle11 = d_angle(Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y)
                                    Angle22 = d_angle(Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y)
                                    Angle33 = d_angle(Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y)
                                    Angle44 = Angle11
                                End If

                                ' A position passes only if every corner angle lies within 21 to
                                ' 149 degrees inclusive.
                                If Angle11 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle11 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle22 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle22 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle33 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle33 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle44 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle44 > TotAngleWarningMax * System.Math.PI / 180.0# Then Ok = False
                            Next i

                            If Ok Then
                                ' Keeps the first position that passes and skips the restore
                                ' below.
                                GoTo Nxt
                            End If

                            ' At PA4 = 0 this sets the point back to its old place, which is never
                            ' tested.
                            Pts(P1).X = Ax2 + Jump * PA4 * 0.1 * System.Math.Cos(AngStart)
                            Pts(P1).Y = Ay2 + Jump * PA4 * 0.1 * System.Math.Sin(AngStart)
                        Next

                        ' When the loop runs out, PA4 ends at -1, so this holds whenever no
                        ' position passed. In the example, the point returns to (0,0) if X = 0.2
                        ' also failed.
                        If PA4 < LastStep Then
                            Pts(P1).X = Ax2
                            Pts(P1).Y = Ay2
                        End If
                    End If
Nxt:
                Next P1

            Next A1
        End If

        ReDim Ls(0)
        MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, Ls, Pts, "After Laplas part 1", True)
        MeshingDisplayFormShowing = False


        Dim d2 As Integer
        ' One plain smoothing sweep with the same backing-off test; it also moves points that the
        ' first phase marked in tag2.
        For d2 = 1 To 1
            For P1 = 1 To tOtPts

                If Pts(P1).Tag = "FREE" Then
                    Ax2 = Pts(P1).X
                    Ay2 = Pts(P1).Y

                    Dim tw As Integer
                    Dim j2 As Integer
                    tw = 0
                    For a2 = 1 To pts1(P1).Total
                        For j2 = a2 + 1 To pts1(P1).Total
                            If pts1(P1).Value(a2) = pts1(P1).Value(j2) Then
                                tw = tw + 1
                            End If
                        Next j2
                    Next a2

                    If tw > 0 Then
                        tw = tw
                    End If

                    N2 = 0.0#
                    N1 = 0.0#
                    For i = 1 To pts1(P1).Total
                        N2 = N2 + Pts(pts1(P1).Value(i)).X
                        N1 = N1 + Pts(pts1(P1).Value(i)).Y
                    Next i
                    ' Dividing by the neighbour count gives the same mean as the weighted sums of
                    ' the first phase.
                    N2 = N2 / pts1(P1).Total
                    N1 = N1 / pts1(P1).Total

                    Jump = Hypot(N1 - Ay2, N2 - Ax2)
                    AngStart = Atan2(N1 - Ay2, N2 - Ax2)
                    A2 = pts2(P1).Total


                    Pts(P1).X = N2
                    Pts(P1).Y = N1

                    LastStep = 0
                    ' Same fractions, 1.0 down to 0.1, as in the first phase, falling back to the
                    ' old position when none passes.
                    For PA4 = 9 To LastStep Step -1
                        Ok = True

                        For i = 1 To A2
                            i1 = pts2(P1).Value(i)
                            p11 = Areas(i1).Points(1).n
                            p22 = Areas(i1).Points(2).n
                            P3 = Areas(i1).Points(3).n

                            If Areas(i1).TotalPoints = 4 Then
                                p44 = Areas(i1).Points(4).n
                                Angle11 = d_angle(Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y, Pts(p44).X, Pts(p44).Y)
                                Angle22 = d_angle(Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y)
                                Angle33 = d_angle(Pts(P3).X, Pts(P3).Y, Pts(p44).X, Pts(p44).Y, Pts(p22).X, Pts(p22).Y)
                                Angle44 = d_angle(Pts(p44).X, Pts(p44).Y, Pts(p11).X, Pts(p11).Y, Pts(P3).X, Pts(P3).Y)
                            Else
                                p44 = Areas(i1).Points(1).n
                                Angle11 = d_angle(Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y)
                                Angle22 = d_angle(Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y)
                                Angle33 = d_angle(Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y)
                                Angle44 = Angle11
                            End If

                            If Angle11 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle11 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle22 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle22 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle33 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle33 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle44 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle44 > TotAngleWarningMax * System.Math.PI / 180.0# Then Ok = False
                        Next i

                        If Ok Then
                            GoTo Nxt2
                        End If

                        Pts(P1).X = Ax2 + Jump * PA4 * 0.1 * System.Math.Cos(AngStart)
                        Pts(P1).Y = Ay2 + Jump * PA4 * 0.1 * System.Math.Sin(AngStart)
                    Next
                    ' Holds whenever the loop completes, since PA4 is then -1.
                    If PA4 < LastStep Then
                        Pts(P1).X = Ax2
                        Pts(P1).Y = Ay2
                    End If
                End If
Nxt2:
            Next P1
        Next d2

        MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, Ls, Pts, "After Laplas part 2", True)
        MeshingDisplayFormShowing = False

        ' The result does not reflect whether any point moved.
        Return True

    End Function

    ''' <summary>
    ''' One sweep over the free points with the step taken away from the neighbour mean; no sliver
    ''' repair is done. With NoFirstCheck set, no point moves and only the two displays run. Returns
    ''' True in every path.
    ''' </summary>
    Private Function LapLasModifiedPart_Localized(
                    ByVal tOtPts As Integer,
                    ByRef Pts() As modStrRalladorUtil.udtSpPoint,
                    ByVal pts1() As modStrRalladorUtil.UdtIntegerIndex,
                    ByVal pts2() As modStrRalladorUtil.UdtIntegerIndex,
                    ByVal TotAreas As Integer,
                    ByVal Areas() As modStrRalladorUtil.udtSpArea,
                    Optional ByVal NoFirstCheck As Boolean = False) As Boolean


        ' A single sweep; points moved earlier in it are already at their new places when later
        ' points take their means.
        Const NumberOfIterarion As Integer = 1


        Dim PointNumbers(4) As Integer
        Dim Angles(4) As Double

        Dim N1 As Double
        Dim N2 As Double

        Dim TotAngleWarningMax As Double
        Dim TotAngleWarningMin As Double

        Dim NewStartPointX As Double
        Dim NewStartPointY As Double

        Dim Ax As Double
        Dim Ay As Double

        Dim Ax2 As Double
        Dim Ay2 As Double

        Dim Xc As Double
        Dim Yc As Double

        Dim DD As Double
        Dim D1 As Double
        Dim AngStart As Double

        Dim NumberOfAreas As Integer

        Dim Jump As Double

        Dim P1 As Integer
        Dim P2 As Integer
        Dim A1 As Integer
        Dim i As Integer
        Dim A2 As Integer
        Dim PA4 As Integer
        Dim LastStep As Integer
        Dim i1 As Integer

        Dim p11 As Integer
        Dim p22 As Integer
        Dim P3 As Integer
        Dim p44 As Integer

        Dim Angle11 As Double
        Dim Angle22 As Double
        Dim Angle33 As Double
        Dim Angle44 As Double

        TotAngleWarningMax = 149
        TotAngleWarningMin = 21

        Dim Ls(0) As udtSpLine

        Dim TotNeighbors As Integer
        Dim TotNeighbors2 As Integer


        Dim Ok As Boolean

        MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, Ls, Pts, "Before Laplas part 1", True)
        MeshingDisplayFormShowing = False

        If Not NoFirstCheck Then
            For A1 = 1 To NumberOfIterarion

                For P1 = 1 To tOtPts
                    ' tag2 is only cleared in this function.
                    Pts(P1).tag2 = ""

                    If Pts(P1).Tag = "FREE" Then
                        Ax2 = Pts(P1).X
                        Ay2 = Pts(P1).Y

                        N2 = 0.0#
                        N1 = 0.0#
                        For i = 1 To pts1(P1).Total
                            N2 = N2 + Pts(pts1(P1).Value(i)).X
                            N1 = N1 + Pts(pts1(P1).Value(i)).Y
                        Next i
                        N2 = N2 / pts1(P1).Total
                        N1 = N1 / pts1(P1).Total

                        ' Jump and AngStart describe the move from the old position to the
                        ' neighbour mean.
                        Jump = Hypot(N1 - Ay2, N2 - Ax2)
                        AngStart = Atan2(N1 - Ay2, N2 - Ax2)

                        ' The candidate is the mean reflected through the old position. For
                        ' example, old (0,0) with mean (2,0) gives (-2,0).
                        N2 = Ax2 - Jump * System.Math.Cos(AngStart)
                        N1 = Ay2 - Jump * System.Math.Sin(AngStart)

                        A2 = pts2(P1).Total

                        Pts(P1).X = N2
                        Pts(P1).Y = N1

                        LastStep = 0
                        ' Tries fractions 1.0 down to 0.1 of the reversed step, X = -2, -1.8, ...,
                        ' -0.2 in the example, keeping the first position whose areas pass the 21
                        ' to 149 degree test.
                        For PA4 = 9 To LastStep Step -1
                            Ok = True

                            For i = 1 To A2
                                i1 = pts2(P1).Value(i)
                                p11 = Areas(i1).Points(1).n
                                p22 = Areas(i1).Points(2).n
                                P3 = Areas(i1).Points(3).n

                                If Areas(i1).TotalPoints = 4 Then
                                    p44 = Areas(i1).Points(4).n
                                    Angle11 = d_angle(Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y, Pts(p44).X, Pts(p44).Y)
                                    Angle22 = d_angle(Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y)
                                    Angle33 = d_angle(Pts(P3).X, Pts(P3).Y, Pts(p44).X, Pts(p44).Y, Pts(p22).X, Pts(p22).Y)
                                    Angle44 = d_angle(Pts(p44).X, Pts(p44).Y, Pts(p11).X, Pts(p11).Y, Pts(P3).X, Pts(P3).Y)
                                Else
                                    p44 = Areas(i1).Points(1).n
                                    Angle11 = d_angle(Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y)
                                    Angle22 = d_angle(Pts(p22).X, Pts(p22).Y, Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y)
                                    Angle33 = d_angle(Pts(P3).X, Pts(P3).Y, Pts(p11).X, Pts(p11).Y, Pts(p22).X, Pts(p22).Y)
                                    Angle44 = Angle11
                                End If

                                If Angle11 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle11 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle22 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle22 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle33 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle33 > TotAngleWarningMax * System.Math.PI / 180.0# Or Angle44 < TotAngleWarningMin * System.Math.PI / 180.0# Or Angle44 > TotAngleWarningMax * System.Math.PI / 180.0# Then Ok = False
                            Next i

                            If Ok Then
                                GoTo Nxt
                            End If

                            ' The steps shrink along the direction away from the mean; PA4 = 0
                            ' gives the old place.
                            Pts(P1).X = Ax2 - Jump * PA4 * 0.1 * System.Math.Cos(AngStart)
                            Pts(P1).Y = Ay2 - Jump * PA4 * 0.1 * System.Math.Sin(AngStart)
                        Next

                        ' Holds only after every fraction has failed, and restores the old
                        ' position.
                        If PA4 < LastStep Then
                            Pts(P1).X = Ax2
                            Pts(P1).Y = Ay2
                        End If
                    End If
Nxt:
                Next P1


            Next A1
        End If


        ' Ls is reset to its single element before the closing display.
        ReDim Ls(0)
        MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, Ls, Pts, "After Laplas part 1", True)
        MeshingDisplayFormShowing = False

        Return True

    End Function
End Module
