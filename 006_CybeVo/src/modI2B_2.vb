''' <summary>
''' Casts 180 trial segments from point pa(m).ip and records, for each direction, the nearest place
''' where it crosses a boundary entity of subregion i, then screens those records.
''' build_trial_segments_1 fills intpoint and marks hits too near an entity endpoint. processing_2_1
''' rejects hits that make too small an angle with an entity attached to the point. Rejections live
''' in dist_min as sentinel values (1e35 no hit, 1e34 or 2e34 near start or end, 1e32 small angle),
''' and later passes compare against thresholds. The module-level variables are scratch for
''' build_trial_segments_1.
''' </summary>
Module modI2B_2
    Dim point_a As Type_Point
    Dim point_int As Type_Point
    Dim ient_hit As Integer
    Dim ip_start As Integer
    Dim ncount1 As Integer
    Dim ncount2 As Integer
    Dim kangle As Integer
    Dim kent_local As Integer
    Dim ient As Integer
    Dim ip_end As Integer
    Dim num_ent As Integer
    Dim has_int As Boolean
    Dim result_ok As Boolean
    Public Function build_trial_segments_1(ByRef constant_or_linear As Type_Step,
                                           ByRef i As Integer, ByRef j As Integer, ByRef m As Integer,
                                           ByRef dist_max As Double, ByRef nseq As Integer,
                                           ByRef points() As Type_Point, ByRef entities() As Type_Entity,
                                           ByRef entities1() As Type_Entity1, ByRef subregions() As Type_Subregion,
                                           ByRef subregions1() As Type_Subregion1, ByRef pa() As PointAdj,
                                           ByRef intpoint() As IntersectionPoint) As Boolean

        result_ok = True
        num_ent = subregions(i).num_ent_in_reg
        ' kangle 0..179 gives 0 to 358 degrees in 2 degree steps; kangle 45 gives 90 degrees, pi/2
        ' rad.
        For kangle = 0 To 179
            '    For Each Trial Angle (0 To 358 Degrees, Step 2)
            Dim angle_1 As Double = 2.0 * kangle * Math.PI / 180.0
            Dim x1 As Double = points(pa(m).ip).x
            Dim y1 As Double = points(pa(m).ip).y
            '    Adding We Determine X,y Coordinate Of Point ( A ) At Given Angle
            point_a.x = x1 + (dist_max * Math.Cos(angle_1))
            ' point_a lies dist_max from the pa(m) point along the trial angle; the segment
            ' between them is what inter tests.
            point_a.y = y1 + (dist_max * Math.Sin(angle_1))
            intpoint(kangle).angle = angle_1
            ' Reset the record: 1e35 means no hit yet and kent 0 means no entity.
            intpoint(kangle).dist_min = 1.0E+35
            intpoint(kangle).kent = 0
            intpoint(kangle).x = 0.0
            intpoint(kangle).y = 0.0

            For kent_local = 1 To num_ent
                '    There Are Subregion ( i ) Entities At subregions1(i).i_ccw_order(kent_local)
                ient = Math.Abs(subregions1(i).i_ccw_order(kent_local))
                ip_start = entities1(ient).i_start_point
                ip_end = entities1(ient).i_end_point

                ' When inter returns True it has filled point_int with the crossing point, which
                ' is read right after.
                has_int = inter(points(pa(m).ip), point_a, points(ip_start), points(ip_end), point_int)
                '    We Check Intersection Of Line ( a ) With All Entities

                If (has_int = True) Then

                    Dim disftemp As Double
                    disftemp = Hypot(points(pa(m).ip).y - point_int.y, points(pa(m).ip).x - point_int.x)
                    ' Keep only the nearest crossing; strict comparison keeps the earlier ccw
                    ' entity on ties. kent stores the ccw position, not the entity number.
                    If (disftemp < intpoint(kangle).dist_min) Then
                        intpoint(kangle).kent = kent_local
                        intpoint(kangle).dist_min = disftemp
                        intpoint(kangle).x = point_int.x
                        intpoint(kangle).y = point_int.y
                    End If
                End If

            Next kent_local
        Next kangle

        For kangle = 0 To 179
            ' Directions with no crossing keep 1e35 and are skipped.
            If (intpoint(kangle).dist_min = 1.0E+35) Then
            Else
                kent_local = intpoint(kangle).kent

                ' Map the ccw position back to the entity number through the same order list.
                ient_hit = Math.Abs(subregions1(i).i_ccw_order(kent_local))
                ip_start = entities1(ient_hit).i_start_point
                ip_end = entities1(ient_hit).i_end_point
                Dim length1 As Double = Hypot(points(ip_end).y - (points(ip_start).y), (points(ip_end).x - points(ip_start).x))
                '   Chord Of Investigated Boundary Segment
                Dim step_here As Double
                If (entities(ient_hit).Step_Definition = Enum_Step_Definition.STEP_DEFINED) Then
                    step_here = entities(ient_hit).step_size

                Else
                    ' Every hit entity must carry STEP_DEFINED here; otherwise the message is
                    ' shown, the result turns False and Exit For leaves the loop, so later
                    ' directions are not screened.
                    Dim c_12 As String = " Error in i2b_2.c : by this point all entities\n must have STEP DEFINED , not SEGMENTS\n"
                    messegef(c_12)
                    result_ok = False
                    Exit For
                End If
                ' Cap the step at just over half the chord: length 10 with step 6 gives 5 plus
                ' sqrt(DBL_EPSILON), so any crossing on the chord lies within step of at least one
                ' endpoint and gets marked.
                If ((2.0 * step_here) > length1) Then
                    Dim temp1 As Double = length1 / 2.0
                    step_here = temp1 + sqrt(DBL_EPSILON) '  2 rizik step_here > length1

                End If
                ' Step_here Is Short , Shorter Than Length 1 ,
                ' As If There Are Two Step - Parts To The Chord Of The Entity
                point_int.x = intpoint(kangle).x
                point_int.y = intpoint(kangle).y

                Dim dist_g_go As Double = Hypot(point_int.y - points(ip_start).y, point_int.x - points(ip_start).x)
                Dim dist_g_gv As Double = Hypot(point_int.y - points(ip_end).y, point_int.x - points(ip_end).x)
                ' The start endpoint is tested first, so a crossing near both ends gets 1e34.
                If (dist_g_go < step_here) Then
                    '    If Distance Less Then Step_here
                    intpoint(kangle).dist_min = 1.0E+34
                ElseIf (dist_g_gv < step_here) Then
                    intpoint(kangle).dist_min = 2.0E+34
                End If
            End If
        Next kangle

        build_trial_segments_1 = result_ok
    End Function

    Public Function processing_2_1(ByRef small_angle_limit As Double,
                                   ByRef i As Integer, ByRef m As Integer, ByRef pa() As PointAdj,
                                   ByRef points() As Type_Point, ByRef entities() As Type_Entity,
                                   ByRef entities1() As Type_Entity1,
                                   ByRef subregions1() As Type_Subregion1, ByRef intpoint() As IntersectionPoint) As Boolean

        Dim k2 As Double = points(pa(m).ip).x
        Dim j2 As Double = points(pa(m).ip).y

        For iseq As Integer = 1 To pa(m).i_adj
            Dim ie As Integer = pa(m).arr_adj(iseq)
            Dim iap As Double
            Dim j As Double
            ' Take the endpoint opposite the one start_or_end names for this adjacent entity.
            If (pa(m).start_or_end(iseq) = SoE.START__) Then
                iap = points(entities1(ie).i_end_point).x
                j = points(entities1(ie).i_end_point).y
            ElseIf (pa(m).start_or_end(iseq) = SoE.END__) Then
                iap = points(entities1(ie).i_start_point).x
                j = points(entities1(ie).i_start_point).y
            Else
                ' Any other start_or_end value ends the function with False before later entities
                ' are checked.
                Dim c2 As String = " START/END error in processing_2_1() \n"
                messegef(c2)
                processing_2_1 = False
                Exit Function
            End If
            Dim k As Integer
            For k = 0 To 179
                ' This bound skips 1e34, 2e34, 1e35 and the 7e34 to 9e34 marks; records at 1e31 or
                ' 1e32 are not above it and are checked again.
                If (intpoint(k).dist_min > 1.0E+33) Then
                    ' This intersection point has been removed , either by processing_1_1()
                    '  processing_3_1(), or processing_4_1()
                Else
                    Dim xi, yi, i1 As Double
                    ' A live record with kent below 1 has no stored entity; the function stops and
                    ' returns False.
                    If (intpoint(k).kent < 1) Then
                        processing_2_1 = False
                        Exit Function
                    End If
                    xi = intpoint(k).x
                    yi = intpoint(k).y
                    ' Angle from d_angle for the pa(m) point, the crossing and the far end of the
                    ' adjacent entity, folded into 0..pi below.
                    i1 = d_angle(k2, j2, xi, yi, iap, j)
                    If (i1 > Math.PI) Then
                        i1 = 2 * Math.PI - i1
                    End If

                    ' Only small angles are rejected here, unlike processing_1_1 which also
                    ' rejects near 180; limit 15 rejects below 0.2618 rad.
                    If (i1 < (small_angle_limit * Math.PI / 180)) Then
                        intpoint(k).dist_min = 1.0E+32
                    End If
                End If
            Next k
        Next iseq

        processing_2_1 = True
    End Function
End Module
