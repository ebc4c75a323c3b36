''' <summary>
''' Rejects trial segments that cross or pass too close to boundary entities of subregion i.
''' processing_3_1 tests the 180 intpoint segments from pa(m).ip against the entities in the ccw
''' order list, and processing_4_1 tests them against the entities of each sequence in seq_arr. Both
''' mark rejects in dist_min (9e34 crossing, 7e34 near entity start, 8e34 near entity end) and skip
''' records already at 6e34 or more. The a variants run the same tests on one segment from ip_final
''' to ip_start_or_end and return False at the first conflict. too_close_point_1 supplies the shared
''' distance test.
''' </summary>
Module modI2B_4


    Public Sub processing_3_1(ByRef fast_or_rigorous As Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer,
                              ByRef i As Integer, ByRef m As Integer,
                              ByRef intpoint() As IntersectionPoint, ByRef pa() As PointAdj, ByRef points() As Type_Point,
                              ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef subregions() As Type_Subregion,
                              ByRef subregions1() As Type_Subregion1, ByRef too_close_point_tol As Double)


        ' lstart is a position in the ccw order list, the same index space that intpoint().kent
        ' uses.
        For lstart As Integer = 1 To subregions(i).num_ent_in_reg
            Dim ie As Integer = Math.Abs(subregions1(i).i_ccw_order(lstart))
            Dim ieStart As Integer = entities1(ie).i_start_point
            Dim ieEnd As Integer = entities1(ie).i_end_point

            ' Entities touching pa(m).ip are skipped, since every trial segment starts at that
            ' point.
            If (ieStart = pa(m).ip Or ieEnd = pa(m).ip) Then
                Continue For
            End If

            Dim length1 As Double = Hypot(points(ieEnd).y - (points(ieStart).y), (points(ieEnd).x - points(ieStart).x))
            Dim step_here As Double
            ' step_here is the entity's spacing: a defined step capped at just over half the chord
            ' (length 10, step 8 gives about 5.00000025), otherwise chord over num_segments
            ' (length 10, 4 segments gives 2.5). A zero num_segments gives Infinity or NaN from
            ' Double division, not an exception.
            If (entities(ie).Step_Definition = Enum_Step_Definition.STEP_DEFINED) Then
                step_here = entities(ie).step_size
                If (step_here > (length1 / 2.0)) Then
                    step_here = (length1 / 1.9999999)
                End If
            Else
                step_here = length1 / entities(ie).num_segments
            End If
            Dim position3 As New Type_Point
            Dim int_pt As New Type_Point

            For k1 As Integer = 0 To 179
                '    Kent Is Number Of Entity In Local Regional List Which
                If (intpoint(k1).dist_min >= 6.0E+34) Then
                    Continue For
                End If
                ' The entity this segment hit is not tested against it.
                If (intpoint(k1).kent = lstart) Then
                    Continue For
                End If
                position3.x = intpoint(k1).x
                position3.y = intpoint(k1).y
                ' inter gets the entity first and the segment second; its output point is not
                ' used, only whether they cross.
                If (inter(points(ieStart), points(ieEnd), points(pa(m).ip), position3, int_pt) = True) Then
                    intpoint(k1).dist_min = 9.0E+34
                    Continue For
                End If
                Dim too_close_tol_multi1 As Double
                ' The first call doubles the tolerance: step 2.5 gives 5 on call 1 and 2.5
                ' otherwise.
                If (first_or_second_call__i_to_b = 1) Then
                    too_close_tol_multi1 = 2 * step_here
                Else
                    too_close_tol_multi1 = step_here
                End If
                ' Tests how close the entity's start point lies to the trial segment; start is
                ' checked first, so a point near both ends gets 7e34.
                If (too_close_point_1(too_close_tol_multi1, points(pa(m).ip), position3, points(ieStart), too_close_point_tol) = True) Then
                    intpoint(k1).dist_min = 7.0E+34
                    Continue For
                End If

                If (too_close_point_1(too_close_tol_multi1, points(pa(m).ip), position3, points(ieEnd), too_close_point_tol) = True) Then
                    intpoint(k1).dist_min = 8.0E+34
                End If

            Next k1
        Next lstart
    End Sub
    ''' <summary>
    ''' Checks one candidate segment from ip_final to ip_start_or_end against the ccw entities with
    ''' the same rules as processing_3_1, returning False at the first entity it crosses or passes
    ''' too close to, and True only if none do.
    ''' </summary>
    Public Function processing_3_1a(ByRef fast_or_rigorous As Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer,
                                    ByRef i As Integer, ByRef ip_final As Integer, ByRef ip_start_or_end As Integer,
                                    ByRef points() As Type_Point, ByRef entities() As Type_Entity,
                                    ByRef entities1() As Type_Entity1, ByRef subregions() As Type_Subregion,
                                    ByRef subregions1() As Type_Subregion1, ByRef too_close_point_tol As Double) As Boolean

        For lstart As Integer = 1 To subregions(i).num_ent_in_reg

            Dim ie As Integer = Math.Abs(subregions1(i).i_ccw_order(lstart))

            Dim ieStart As Integer = entities1(ie).i_start_point
            Dim ieEnd As Integer = entities1(ie).i_end_point

            ' Entities touching either end of the segment are skipped, since they share a point
            ' with it.
            If (ieStart = ip_final Or ieEnd = ip_final) Then
                Continue For
            End If
            If (ieStart = ip_start_or_end Or ieEnd = ip_start_or_end) Then
                Continue For
            End If

            Dim length1 As Double = Hypot(points(ieEnd).y - (points(ieStart).y), (points(ieEnd).x - points(ieStart).x))
            Dim step_here As Double
            If (entities(ie).Step_Definition = Enum_Step_Definition.STEP_DEFINED) Then
                step_here = entities(ie).step_size
                If (step_here > (length1 / 2.0)) Then
                    step_here = (length1 / 1.9999999)
                End If
            Else
                step_here = length1 / entities(ie).num_segments
            End If

            Dim position3 As New Type_Point
            Dim origin4 As New Type_Point
            position3.x = points(ip_start_or_end).x
            position3.y = points(ip_start_or_end).y

            ' A crossing fails the whole segment at once; the remaining entities are not checked.
            If inter(points(ieStart), points(ieEnd), points(ip_final), position3, origin4) = True Then
                processing_3_1a = False
                Exit Function
            End If

            Dim too_close_tol_multi1 As Double
            If (first_or_second_call__i_to_b = 1) Then
                too_close_tol_multi1 = 2 * step_here
            Else
                too_close_tol_multi1 = step_here
            End If

            If (too_close_point_1(too_close_tol_multi1, points(ip_final), position3, points(ieStart), too_close_point_tol) = True) Then
                processing_3_1a = False
                Exit Function
            End If


            If (too_close_point_1(too_close_tol_multi1, points(ip_final), position3, points(ieEnd), too_close_point_tol) = True) Then
                processing_3_1a = False
                Exit Function
            End If

        Next lstart
        ' True only when no entity in the ccw list failed.
        processing_3_1a = True
    End Function
    ''' <summary>
    ''' Same tests as processing_3_1, but over the entities of each sequence of the subregion.
    ''' i_ent_s holds entity numbers used directly as indices, with no sign or Abs, and there is no
    ''' kent skip because kent holds ccw positions.
    ''' </summary>
    Public Sub processing_4_1(ByRef fast_or_rigorous As Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer,
                              ByRef i As Integer, ByRef m As Integer,
                              ByRef intpoint() As IntersectionPoint, ByRef pa() As PointAdj, ByRef points() As Type_Point,
                              ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef subregions() As Type_Subregion,
                              ByRef subregions1() As Type_Subregion1, ByRef too_close_point_tol As Double)

        For jseq As Integer = 1 To subregions(i).nseq
            Dim lstart As Integer
            For Is1 As Integer = 1 To subregions(i).seq(jseq).num_ent_in_seq
                lstart = subregions1(i).seq_arr(jseq).i_ent_s(Is1)
                Dim ip1 As Integer = entities1(lstart).i_start_point
                Dim ip2 As Integer = entities1(lstart).i_end_point
                ' Entities touching pa(m).ip are skipped, since every trial segment starts there.
                If (ip1 = pa(m).ip Or ip2 = pa(m).ip) Then
                    Continue For
                End If

                Dim length1 As Double = Hypot(points(ip2).y - (points(ip1).y), (points(ip2).x - points(ip1).x))
                Dim step_here As Double
                If (entities(lstart).Step_Definition = Enum_Step_Definition.STEP_DEFINED) Then
                    step_here = entities(lstart).step_size
                    If (step_here > (length1 / 2.0)) Then
                        step_here = (length1 / 1.9999999)
                    End If
                Else
                    step_here = length1 / entities(lstart).num_segments
                End If

                Dim k1 As Integer
                For k1 = 0 To 179
                    If (intpoint(k1).dist_min >= 6.0E+34) Then
                        Continue For
                    End If

                    Dim v1 As New Type_Point
                    Dim v2 As New Type_Point
                    v2.x = intpoint(k1).x
                    v2.y = intpoint(k1).y
                    ' A trial segment crossing this sequence entity is marked 9e34.
                    If (inter(points(ip1), points(ip2), points(pa(m).ip), v2, v1) = True) Then
                        intpoint(k1).dist_min = 9.0E+34
                        Continue For
                    End If
                    Dim step_mult1 As Double
                    If (first_or_second_call__i_to_b = 1) Then
                        step_mult1 = 2 * step_here
                    Else
                        step_mult1 = step_here
                    End If

                    ' The entity's start point is tested before its end point, giving 7e34 and
                    ' 8e34 respectively.
                    If (too_close_point_1(step_mult1, points(pa(m).ip), v2, points(ip1), too_close_point_tol)) = True Then
                        ' The Uncovered Segments Are Too Close
                        ' To Both End Of isp Inserting If outside end_clearance We Discard At As Too Close
                        intpoint(k1).dist_min = 7.0E+34
                        Continue For
                    End If

                    If (too_close_point_1(step_mult1, points(pa(m).ip), v2, points(ip2), too_close_point_tol)) = True Then
                        ' The Uncovered Segments Are Too Close
                        ' To Both End Of isp Inserting If outside end_clearance We Discard At As Too Close
                        intpoint(k1).dist_min = 8.0E+34
                    End If

                Next k1

            Next Is1
        Next jseq
    End Sub

    ''' <summary>
    ''' Single-segment version of processing_4_1, returning False at the first sequence entity that
    ''' is crossed or too close, True otherwise.
    ''' </summary>
    Public Function processing_4_1a(ByRef fast_or_rigorous As Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer,
                                    ByRef i As Integer, ByRef ip_final As Integer, ByRef ip_start_or_end As Integer,
                                    ByRef points() As Type_Point, ByRef entities() As Type_Entity,
                                    ByRef entities1() As Type_Entity1, ByRef subregions() As Type_Subregion,
                                    ByRef subregions1() As Type_Subregion1, ByRef too_close_point_tol As Double) As Boolean


        For jseq As Integer = 1 To subregions(i).nseq
            For is1 As Integer = 1 To subregions(i).seq(jseq).num_ent_in_seq
                Dim lstart As Integer = subregions1(i).seq_arr(jseq).i_ent_s(is1)
                Dim ip1 As Integer = entities1(lstart).i_start_point
                Dim ip2 As Integer = entities1(lstart).i_end_point
                ' Only entities touching ip_final are skipped; unlike processing_3_1a, entities
                ' touching ip_start_or_end are still tested.
                If (ip1 = ip_final Or ip2 = ip_final) Then
                    Continue For
                End If

                Dim length1 As Double = Hypot(points(ip2).y - (points(ip1).y), (points(ip2).x - points(ip1).x))
                Dim step_here As Double
                If (entities(lstart).Step_Definition = Enum_Step_Definition.STEP_DEFINED) Then
                    step_here = entities(lstart).step_size
                    If (step_here > (length1 / 2.0)) Then
                        step_here = (length1 / 1.9999999)
                    End If
                Else
                    step_here = length1 / entities(lstart).num_segments
                End If

                Dim v2 As New Type_Point
                Dim v1 As New Type_Point
                v2.x = points(ip_start_or_end).x
                v2.y = points(ip_start_or_end).y

                If inter(points(ip1), points(ip2), points(ip_final), v2, v1) = True Then
                    processing_4_1a = False
                    Exit Function
                End If

                Dim too_close_tol_multi1 As Double
                If (first_or_second_call__i_to_b = 1) Then
                    too_close_tol_multi1 = 2 * step_here
                Else
                    too_close_tol_multi1 = step_here
                End If

                If (too_close_point_1(too_close_tol_multi1, points(ip_final), v2, points(ip1), too_close_point_tol) = True) Then
                    processing_4_1a = False
                    Exit Function
                End If

                If (too_close_point_1(too_close_tol_multi1, points(ip_final), v2, points(ip2), too_close_point_tol) = True) Then
                    processing_4_1a = False
                    Exit Function
                End If
            Next is1
        Next jseq
        ' True only when no sequence entity failed.
        processing_4_1a = True
    End Function
    ''' <summary>
    ''' Decides whether point p lies within too_close_point_tol times step_on_ent of segment sp-ep,
    ''' counting only points not too far past either end. Callers pass the trial segment as sp-ep
    ''' and an entity endpoint as p.
    ''' </summary>
    Public Function too_close_point_1(ByRef step_on_ent As Double, ByRef sp As Type_Point, ByRef ep As Type_Point,
                                      ByRef p As Type_Point, ByRef too_close_point_tol As Double) As Boolean
        ' beta1 and beta2 are the d_angle values taken from sp and from ep, folded into 0..pi; the
        ' use of h1 below treats beta1 as the angle at sp.
        Dim beta1 As Double = d_angle(sp.x, sp.y,
                                      ep.x, ep.y,
                                      p.x, p.y)
        If (beta1 > Math.PI) Then
            beta1 = 2 * Math.PI - beta1
        End If
        Dim beta2 As Double = d_angle(ep.x, ep.y,
                                      sp.x, sp.y,
                                      p.x, p.y)
        If (beta2 > Math.PI) Then
            beta2 = 2 * Math.PI - beta2
        End If
        Dim h1 As Double = Hypot(p.y - sp.y, p.x - sp.x)
        '    p just below beta1
        Dim distance_to_ent As Double
        ' With both angles at most pi/2 the perpendicular foot lands on the segment, so the
        ' distance is h1 times sin(beta1); h1 5 with beta1 pi/6 gives 2.5.
        If ((beta1 <= (Math.PI / 2)) And (beta2 <= (Math.PI / 2))) Then
            distance_to_ent = h1 * Math.Sin(beta1)
        ElseIf (beta1 > (Math.PI / 2)) Then
            distance_to_ent = h1
        ElseIf (beta2 > (Math.PI / 2)) Then
            distance_to_ent = Hypot(p.y - ep.y, p.x - ep.x)
        Else
            ' Reached only when a comparison fails on a NaN angle; a warning is shown and False is
            ' returned.
            Dim c1 As String = " Warning in too_close_point_1(): report to QRT.\n"
            messegef(c1)
            too_close_point_1 = False
            Exit Function
        End If

        ' Example: tol 0.5 and step 4 give a threshold of 2, so a distance of 1.5 is too close
        ' when both angles are within the fixed bound; beyond the bound the result is False
        ' whatever the distance.
        If (distance_to_ent < too_close_point_tol * step_on_ent) And
                beta1 <= 2.3561945001923448 And
                beta2 <= 2.3561945001923448 Then
            too_close_point_1 = True
        Else
            too_close_point_1 = False
        End If
    End Function

End Module
