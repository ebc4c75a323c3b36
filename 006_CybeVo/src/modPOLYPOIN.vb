' Provides planar polygon geometry on 1-based point and index arrays. polypoin decides whether a
' point is inside, outside or on the boundary of a closed polygon by casting a ray and counting
' how often the polygon crosses it. The index helpers rotate a closed index loop and step an index
' outward from a chosen position, and cross_2a tests two segments for intersection. All tolerance
' tests share SMALL_TOL. polypoin uses element 0 of its polygon as the closing vertex and
' overwrites it, so the caller's array must have an index 0.
Imports CybeVo.modDataStructures

Partial Module modPOLYPOIN

    ''' <summary>
    ''' Tolerance for on-line, on-boundary and segment-parameter tests. cross_2a scales it by the
    ''' largest vector component; elsewhere it is applied to unit-direction distances.
    ''' </summary>
    Public Const SMALL_TOL As Double = 0.0000001

    ''' <summary>
    ''' Returns i for inside, O for outside, b for a point within SMALL_TOL of an edge, and e for a
    ''' degenerate polygon or a ray that cannot be resolved. The ray starts at check_point and aims
    ''' at the midpoint of the edge with the largest cross product, so that edge is always crossed
    ''' at its middle.
    ''' </summary>
    Function polypoin(ByRef nodes_in_loop As Integer, ByRef polygon As Type_Point(), ByRef check_point As Type_Point) As Type_In_Or_Out

        Dim distance, dist_max As Double
        Dim rez, vz, vy, value As Double
        Dim rez_end As Double
        Dim i, a1, a2 As Integer
        Dim j_dist_max As Integer

        Dim answer As Type_In_Or_Out

        ' Close the loop by making index 0 the last vertex. This makes edge (a2-1, a2) with a2 = 1
        ' the closing edge and keeps every wrap-around read of a2-1 valid.
        If polygon(0).x <> polygon(nodes_in_loop).x Then polygon(0).x = polygon(nodes_in_loop).x
        If polygon(0).y <> polygon(nodes_in_loop).y Then polygon(0).y = polygon(nodes_in_loop).y

        dist_max = 0.0#
        j_dist_max = 0
        Dim vx As Double = polygon(0).x - check_point.x
        Dim vr As Double = polygon(0).y - check_point.y

        For a2 = 1 To nodes_in_loop
            Dim vx_prev As Double = vx
            vx = polygon(a2).x - check_point.x

            vz = polygon(a2).x - polygon(a2 - 1).x
            Dim vr_prev As Double = vr
            vr = polygon(a2).y - check_point.y
            vy = polygon(a2).y - polygon(a2 - 1).y
            ' Twice the area of the triangle made by check_point and edge (a2-1, a2). A positive
            ' value means check_point is off that edge's line.
            distance = Math.Abs(vx_prev * vr - vx * vr_prev)
            If distance > dist_max Then
                j_dist_max = a2
                dist_max = distance
            End If
        Next a2

        dist_max *= dist_max

        ' A squared maximum below about 1E-14 means every edge is collinear with check_point, so
        ' no ray direction can be chosen.
        If dist_max < 9.999999999999998E-15 Then
            Call messegef(" In 'polypoin': return E case 1\n")
            Return Type_In_Or_Out.e
        End If

        ' Unit ray direction toward the midpoint of edge j_dist_max. rez cannot be zero here,
        ' because a nonzero cross product puts check_point off that edge's line.
        vx = 0.5 * (polygon(j_dist_max - 1).x + polygon(j_dist_max).x) - check_point.x
        vy = 0.5 * (polygon(j_dist_max - 1).y + polygon(j_dist_max).y) - check_point.y
        rez = modESD.Hypot(vx, vy)
        vx /= rez
        vy /= rez

        ' (A_, B_) is the unit normal of the ray, so value is a vertex's signed perpendicular
        ' distance from the ray's line, and its sign gives the vertex's side.
        Dim A_ As Double = -vy
        Dim B_ As Double = vx
        Dim c_ = A_ * check_point.x + B_ * check_point.y
        value = A_ * polygon(j_dist_max).x + B_ * polygon(j_dist_max).y - c_

        Dim current_value_of_ecuation As Integer
        Dim sign_of_value As Integer
        If value > 0.0 Then
            sign_of_value = 1
        Else
            sign_of_value = -1
        End If

        ' Starts at 1 because, by construction, the ray already crosses edge j_dist_max at its
        ' midpoint.
        Dim number_of_sect = 1
        Dim case_where As Integer = 1

        ' Distances to on-line vertices are later divided by the larger direction component, which
        ' avoids dividing by a near-zero one.
        If Math.Abs(vy) > Math.Abs(vx) Then case_where = 2

        ' Visit each remaining edge once, wrapping from nodes_in_loop to 1, and stop on returning
        ' to j_dist_max.
        a2 = j_dist_max + 1
        If a2 > nodes_in_loop Then a2 = 1

Start_while:
        Dim last_sign_of_value As Integer = sign_of_value
        value = A_ * polygon(a2).x + B_ * polygon(a2).y - c_
        If Math.Abs(value) <= SMALL_TOL Then
            sign_of_value = 0
        ElseIf value > 0.0# Then
            sign_of_value = 1
        Else
            sign_of_value = -1
        End If

        ' A negative product means the edge straddles the ray's line, zero means vertex a2 lies on
        ' it, and positive means no crossing.
        current_value_of_ecuation = sign_of_value * last_sign_of_value

        If current_value_of_ecuation < 0 Then
            vz = polygon(a2 - 1).x - polygon(a2).x
            Dim edge_y As Double = polygon(a2 - 1).y - polygon(a2).y

            Dim vx_ As Double = polygon(a2 - 1).x - check_point.x
            Dim vr_ = polygon(a2 - 1).y - check_point.y
            ' Distance along the unit ray at which the line of edge (a2-1, a2) is met. A positive
            ' value counts as a crossing, a value near zero puts check_point on this edge, and a
            ' negative value is behind the point and ignored.
            rez = (vx_ * edge_y - vr_ * vz) / (vx * edge_y - vy * vz)

            If rez > SMALL_TOL Then
                number_of_sect += 1
            ElseIf rez >= -SMALL_TOL Then
                Return Type_In_Or_Out.b
            End If

        ElseIf current_value_of_ecuation = 0.0# Then

            ' Vertex a2 lies on the line, so skip the run of on-line vertices: a1 is the first and
            ' a2-1 the last. Reaching j_dist_max means no off-line vertex follows.
            a1 = a2
            Do
                a2 += 1
                If a2 > nodes_in_loop Then a2 = 1

                If a2 = j_dist_max Then
                    Call messegef(" In 'polypoin': return E case 2\n")
                    Return Type_In_Or_Out.e
                End If
                value = A_ * polygon(a2).x + B_ * polygon(a2).y - c_
            Loop While Math.Abs(value) <= SMALL_TOL

            If value > 0.0# Then
                sign_of_value = 1
            Else
                sign_of_value = -1
            End If

            ' Distance along the ray to the run's first vertex. A value near zero means
            ' check_point coincides with that vertex.
            Select Case case_where
                Case 1
                    rez = (polygon(a1).x - check_point.x) / vx
                Case 2
                    rez = (polygon(a1).y - check_point.y) / vy
                Case Else
                    Return Type_In_Or_Out.e
            End Select

            If Math.Abs(rez) < SMALL_TOL Then
                Return Type_In_Or_Out.b
            End If

            rez_end = rez
            If a2 - 1 <> a1 Then
                Select Case case_where
                    Case 1
                        rez_end = (polygon(a2 - 1).x - check_point.x) / vx
                    Case 2
                        rez_end = (polygon(a2 - 1).y - check_point.y) / vy
                    Case Else
                        Call messegef(" In polypoin(): return E case 4\n")
                        Return Type_In_Or_Out.e
                End Select
            End If

            ' check_point lies on the collinear run if it coincides with the run's last vertex or
            ' sits between the run's ends, which makes rez * rez_end negative.
            If Math.Abs(rez_end) <= SMALL_TOL Or rez * rez_end < 0.0 Then
                Return Type_In_Or_Out.b
            End If

            ' The run counts as one crossing only if the polygon passes from one side to the other
            ' and the run lies ahead. For example, side +1 before, side -1 after and rez 3.0 adds
            ' one.
            If last_sign_of_value * sign_of_value < 0 And rez > 0.0 Then
                number_of_sect += 1
            End If
        End If

        a2 += 1
        If a2 > nodes_in_loop Then a2 = 1
        If a2 <> j_dist_max Then GoTo Start_while

        ' An odd count means inside and an even count outside. For example, the seed crossing plus
        ' two forward crossings gives 3, which is inside.
        If Int(number_of_sect / 2) * 2 <> number_of_sect Then
            answer = Type_In_Or_Out.i
        Else
            answer = Type_In_Or_Out.O
        End If
        Return answer
    End Function

    ''' <summary>
    ''' Rotates polygon(1..np) so that entry j_point comes first. The second pass starts at k and
    ''' overwrites the last copied entry, which keeps the loop form when polygon(np) repeats
    ''' polygon(1): for np = 5, j_point = 3 and input a,b,c,d,a, the result is c,d,a,b,c.
    ''' </summary>
    Sub make_first(ByRef j_point As Integer, ByRef np As Integer, ByRef polygon As Integer())
        Dim i, k, j As Integer
        Dim p_help() As Integer
        ReDim p_help(np + 1)
        For i = 1 To np
            p_help(i) = polygon(i)
        Next i
        j = j_point
        k = 0
        For j = j_point To np
            k += 1
            polygon(k) = p_help(j)
        Next j
        j = 1
        For i = k To np
            polygon(i) = p_help(j)
            j += 1
        Next i
        ReDim p_help(0)
    End Sub

    Dim j_prev As Integer

    ''' <summary>
    ''' Moves j_current one step away from j_dist_max, updating it in place, and returns it, or
    ''' returns 0 once the walk is exhausted. For example, np = 6, j_dist_max = 3 and a start at 3
    ''' yield 4, 5, 6, 2 and then 0.
    ''' </summary>
    Public Function select_j_current(ByRef j_current As Integer, ByRef j_dist_max As Integer, ByRef np As Integer) As Integer
        ' j_dist_max is at the top, so walk downward only and stop before 1.
        If j_dist_max = np Then
            j_current -= 1
            If j_current < 2 Then
                Return 0
            Else
                Return j_current
            End If

        ElseIf j_dist_max = 1 Then
            j_current += 1
            If j_current >= np Then
                Return 0
            Else
                Return j_current
            End If

        ElseIf (j_dist_max > 1) And (j_dist_max < np) Then
            If j_current = j_dist_max Then
                j_prev = j_dist_max
                j_current += 1
                If j_current <= np Then
                    Return j_current
                Else
                    j_current = j_dist_max - 1
                    If j_current > 1 Then
                        Return j_current
                    End If
                End If

            ElseIf j_current = np Then
                j_current = j_dist_max - 1
                If j_current > 1 Then
                    Return j_current
                Else
                    Return 0
                End If
            End If

            If j_current > j_dist_max And j_current < np Then
                j_current += 1
                Return j_current
            ElseIf j_current < j_dist_max Then
                j_current -= 1
                If j_current > 1 Then
                    Return j_current
                Else
                    Return 0
                End If
            End If
        End If

        ' Reached when no case fits, such as j_current or j_dist_max lying outside 1..np;
        ' j_current is then returned unchanged.
        messegef("Error in select_j_current() (file polypoin.c). \n")
        Return j_current

    End Function

    ''' <summary>
    ''' Tests whether two segments intersect and counts touching ends within tolerance as
    ''' intersecting. Parallel and collinear segments return False.
    ''' </summary>
    Function cross_2a(ByRef start_1 As Type_Point, ByRef end_1 As Type_Point, ByRef start_2 As Type_Point, ByRef end_2 As Type_Point) As Boolean
        Dim v_1, v_2 As Type_Point
        Dim dim_max As Double = -1.0E+32
        Dim det, rez_1, rez_2 As Double
        Dim dummy_crosspT As Type_Point

        v_1.x = end_1.x - start_1.x
        v_1.y = end_1.y - start_1.y
        v_2.x = end_2.x - start_2.x
        v_2.y = end_2.y - start_2.y

        If dim_max < Math.Abs(v_1.x) Then dim_max = Math.Abs(v_1.x)
        If dim_max < Math.Abs(v_1.y) Then dim_max = Math.Abs(v_1.y)
        If dim_max < Math.Abs(v_2.x) Then dim_max = Math.Abs(v_2.x)
        If dim_max < Math.Abs(v_2.y) Then dim_max = Math.Abs(v_2.y)

        ' Parallel test, using SMALL_TOL times the largest vector component as the tolerance.
        rez_1 = dim_max * SMALL_TOL
        det = v_1.y * v_2.x - v_1.x * v_2.y
        If Math.Abs(det) <= rez_1 Then Return False

        ' Parameter on segment 2 from solving start_1 + s*v_1 = start_2 + t*v_2 by cross products
        ' with v_1. It must lie in [-SMALL_TOL, 1+SMALL_TOL].
        rez_2 = (v_1.y * (start_1.x - start_2.x) - v_1.x * (start_1.y - start_2.y)) / det
        If rez_2 < -1 * SMALL_TOL Then Return False
        If rez_2 > 1.0000001 Then Return False

        ' Rebuild the meeting point and find its parameter on segment 1 through v_1's larger
        ' component, avoiding a near-zero divisor.
        dummy_crosspT.x = start_2.x + rez_2 * v_2.x
        dummy_crosspT.y = start_2.y + rez_2 * v_2.y
        If Math.Abs(v_1.x) >= Math.Abs(v_1.y) Then
            rez_2 = (dummy_crosspT.x - start_1.x) / v_1.x
        Else
            rez_2 = (dummy_crosspT.y - start_1.y) / v_1.y
        End If

        If rez_2 <= 1.0000001 And rez_2 >= -1 * SMALL_TOL Then Return True

        Return False
    End Function

End Module
