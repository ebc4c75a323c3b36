''' <summary>
''' Finds the boundary vertex of subregion i farthest from point pa(m).ip, and screens the 180 trial
''' intersections in intpoint by the angle each makes with the entity it hit.
''' find_most_remote_point_on_boundary returns the distance and point index through its ByRef
''' arguments. processing_1_1 reads only live intpoint records and rejects some by setting dist_min
''' to 1e31. The module-level variables are scratch for the first function and are overwritten on
''' every call.
''' </summary>
Module modI2B_1
    Dim ient_signed As Integer
    Dim num_ent As Integer
    Dim iorder As Integer
    Dim ip_cur As Integer
    Dim dist_cur As Double

    Public Function find_most_remote_point_on_boundary(ByRef i As Integer, ByRef m As Integer,
                                                       ByRef points() As Type_Point,
                                                       ByRef entities1() As Type_Entity1,
                                                       ByRef subregions() As Type_Subregion,
                                                       ByRef subregions1() As Type_Subregion1, ByRef pa() As PointAdj,
                                                       ByRef dist_max As Double, ByRef isp_max As Integer) As Boolean

        ' Start below any real distance so the first vertex always wins; with zero entities the
        ' loop is skipped, isp_max stays -10 and the result is still True.
        dist_max = -1.0E+32
        isp_max = -10

        num_ent = subregions(i).num_ent_in_reg

        For iorder = 1 To num_ent

            ient_signed = subregions1(i).i_ccw_order(iorder)

            ' The sign of the ccw entry picks the endpoint: positive takes the start point,
            ' negative the end point of entity Abs(value), so each boundary entity adds one
            ' vertex.
            If (ient_signed > 0) Then
                ip_cur = entities1(ient_signed).i_start_point
            Else
                ip_cur = entities1(Math.Abs(ient_signed)).i_end_point
            End If

            dist_cur = Hypot(points(ip_cur).y - (points(pa(m).ip).y), points(ip_cur).x - (points(pa(m).ip).x))
            ' Strict comparison keeps the first vertex in ccw order on ties.
            If (dist_cur > dist_max) Then
                dist_max = dist_cur
                isp_max = ip_cur
            End If

        Next iorder
        find_most_remote_point_on_boundary = True
    End Function
    Public Sub processing_1_1(ByRef small_angle_limit As Double,
                              ByRef i As Integer, ByRef m As Integer,
                              ByRef pa() As PointAdj,
                              ByRef intpoint() As IntersectionPoint, ByRef points() As Type_Point,
                              ByRef entities1() As Type_Entity1, ByRef subregions1() As Type_Subregion1)

        Dim k2 As Double = points(pa(m).ip).x
        Dim j2 As Double = points(pa(m).ip).y
        Dim j As Integer
        For j = 0 To 179
            ' Records above 1e31 (no hit, or already rejected) are left alone.
            If (intpoint(j).dist_min > 1.0E+31) Then
            Else
                Dim i2 As Double = intpoint(j).x
                Dim k As Double = intpoint(j).y

                Dim ig As Integer = Math.Abs(subregions1(i).i_ccw_order(intpoint(j).kent))
                Dim isp As Integer = entities1(ig).i_start_point
                Dim iep As Integer = entities1(ig).i_end_point
                Dim sx, sy As Double
                ' Use whichever endpoint of the hit entity is farther from the intersection; on a
                ' tie the end point is used.
                If (Hypot(points(isp).y - k, points(isp).x - i2) > Hypot(points(iep).y - k, points(iep).x - i2)) Then
                    sx = points(isp).x
                    sy = points(isp).y
                Else
                    sx = points(iep).x
                    sy = points(iep).y
                End If
                Dim angle_1 As Double = d_angle(i2 _
                                           , k, sx, sy, k2, j2)

                ' Fold the angle into 0..pi so both limits below test one range.
                If (angle_1 > Math.PI) Then
                    angle_1 = 2 * Math.PI - angle_1
                End If
                ' Example: limit 10 rejects angles below 0.1745 rad or above 2.967 rad (170
                ' degrees); rejected records get 1e31.
                If ((angle_1 < (small_angle_limit * Math.PI / 180)) Or (angle_1 > (180 - small_angle_limit) * Math.PI / 180)) Then
                    intpoint(j).dist_min = 1.0E+31
                End If
            End If
        Next j
    End Sub
End Module
