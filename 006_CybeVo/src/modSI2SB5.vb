''' <summary>
''' Commits one chosen connection from the center point ip_final (pa(m_final)) to a target at
''' (x_final, y_final) on boundary entity ibent_final of sequence iseq_final. When dist_min is
''' 1.0E+28 or more, the target snaps to the nearer end point of ibent_final after the angles at
''' both ends are checked and processing_3_1a and processing_4_1a test the new segment. Otherwise a
''' new point is created at the target and ibent_final is split there into two line entities. In
''' both cases a new line from the center to the target joins sequence j, and then all of sequence j
''' is moved to the end of sequence iseq_final. reciprocal_sequence carries the split into other
''' subregions; faulty connections return True with faulty_connection_encountered set, and exceeded
''' limits return False.
''' </summary>
Module modSI2SB5
    Public Function introduce_new_data(ByRef fast_or_rigorous As modDataStructures.Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer, ByRef small_angle_limit As Double, ByRef dist_min As Double, ByRef constant_or_linear As modDataStructures.Type_Step, ByRef fine_or_dense_or_sparse As modDataStructures.Type_Interior, ByRef coef As Double, ByRef i As Integer, ByRef j As Integer, ByRef pa() As modDataStructures.PointAdj, ByRef m_final As Integer, ByRef ip_final As Integer, ByRef x_final As Double, ByRef y_final As Double, ByRef ibent_final As Integer, ByRef iseq_final As Integer, ByRef too_close_point_tol As Double, ByRef i_new_point As Integer, ByRef num_points As Integer, ByRef points() As modDataStructures.Type_Point, ByRef points1() As modDataStructures.Type_Point1, ByRef i_new_segment As Integer, ByRef i_new_boundent As Integer, ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef entities1() As modDataStructures.Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As modDataStructures.Type_Subregion, ByRef subregions1() As modDataStructures.Type_Subregion1, ByRef faulty_connection_encountered As Boolean) As Boolean
        ' Static locals keep their values between calls. The result flag static_viene_tanto_cuanto
        ' is reset to True at the start of every call.
        Static ivz As Integer, ihd As Integer, ihe As Integer
        Static ii As Integer, nup As Integer, cos_alpha_min As Double
        Static pa_center_type_m_ip As modDataStructures.PointAdj
        Dim s As String
        Static interior_initial_step As Double
        Static boundary_initial_step As Double
        Static i_bound_end As Integer, i_bound_start As Integer
        Static icengz2 As Integer
        Dim small3 As Double
        Dim num_ent_in_subr As Integer, ih As Integer, iaz As Integer
        Static p_start As Double
        Static static_viene_tanto_cuanto As Boolean
        Static uaa As Double
        Static icol_eXact_start As Integer, icol_EXact_end As Integer, iha_eXact_end As Integer
        Static small_dist_incre As Double, small_dist_max As Double, small_dist_min As Double
        Static icol As Integer
        Static big4 As Double, d_angle As Double
        Static i_other_initial_bc As Integer
        Static iak As Integer, ile As Integer
        Static icengz As Integer, icengz3 As Integer, nentents As Integer
        Static nactual As Integer, nprevious As Integer, iext As Integer, ixq As Integer

        pa_center_type_m_ip.Initialize()
        static_viene_tanto_cuanto = True
        ' small_angle_limit is given in degrees; for example, 10 becomes about 0.1745 radians, the
        ' smallest angle accepted between the new segment and the entities around it.
        uaa = small_angle_limit * (Math.PI / 180.0)
        p_start = modESD.Hypot(points(entities1(ibent_final).i_end_point).y - points(entities1(ibent_final).i_start_point).y, points(entities1(ibent_final).i_end_point).x - points(entities1(ibent_final).i_start_point).x)
        Select Case entities(ibent_final).Step_Definition
            Case modDataStructures.Enum_Step_Definition.STEP_DEFINED
                boundary_initial_step = entities(ibent_final).step_size
            Case modDataStructures.Enum_Step_Definition.SEGMENTS_DEFINED
                ' With a segment count, the step is the end-to-end distance divided by the count
                ' and then enlarged very slightly by the factor 1 + 10·sqrt(DBL_EPSILON).
                boundary_initial_step = p_start / CDbl(entities(ibent_final).num_segments) * (1.0 + 10.0 * modT_CDTE.sqrt(DBL_EPSILON))
        End Select
        ivz = entities1(ibent_final).i_start_point
        icol_eXact_start = entities1(ibent_final).i_start_point
        icol_EXact_end = entities1(ibent_final).i_end_point
        iha_eXact_end = entities1(ibent_final).i_end_point
        small_dist_incre = modESD.Hypot(points(icol_eXact_start).y - y_final, points(icol_eXact_start).x - x_final)
        small_dist_max = modESD.Hypot(points(iha_eXact_end).y - y_final, points(iha_eXact_end).x - x_final)
        ' Only the end point of ibent_final nearer the target is kept, and the other index is set
        ' to zero. Afterwards exactly one of icol_eXact_start and iha_eXact_end is nonzero. On a
        ' tie the end point is kept, because the test is strict.
        If small_dist_incre < small_dist_max Then
            small_dist_min = small_dist_incre
            iha_eXact_end = 0
        Else
            small_dist_min = small_dist_max
            icol_eXact_start = 0
        End If
        ' icol = 2 means a new point will be created on ibent_final, and the snapping branch below
        ' switches it to 1.
        icol = 2
        ' A dist_min of 1.0E+28 or more makes the nearer existing end point the target instead of
        ' a new point.
        If dist_min >= 1.0E+28 Then
            big4 = 1.0E+32
            num_ent_in_subr = pa(m_final).i_adj
            For ihd = 1 To num_ent_in_subr
                ihe = pa(m_final).arr_adj(ihd)
                If entities1(ihe).i_start_point = ip_final Then
                    i_other_initial_bc = entities1(ihe).i_end_point
                Else
                    i_other_initial_bc = entities1(ihe).i_start_point
                End If
                'ember : find FIRST boundary point on same boundary_entity.
                If small_dist_incre < small_dist_max Then
                    i_bound_start = ivz
                Else
                    i_bound_start = icol_EXact_end
                End If
                ' This is the angle at ip_final between the chosen end point and the far end of
                ' each entity already meeting ip_final, folded into 0 to π. Any value under uaa
                ' ends the call with the connection marked faulty.
                d_angle = modD_ANGLE.d_angle(points(ip_final).x, points(ip_final).y, points(i_bound_start).x, points(i_bound_start).y, points(i_other_initial_bc).x, points(i_other_initial_bc).y)
                If d_angle > Math.PI Then
                    d_angle = 2.0 * Math.PI - d_angle
                End If
                If big4 > d_angle Then
                    big4 = d_angle
                End If
                If d_angle < uaa Then
                    faulty_connection_encountered = True
                    GoTo L_return
                End If
            Next ihd
            'ember. Should consider boundary_point after center point
            If icol_eXact_start <> 0 Then
                i_bound_end = ivz
            Else
                i_bound_end = icol_EXact_end
            End If

            ' Builds a fresh adjacency record for the chosen end point. It scans all entities for
            ' ones that start or end there and notes which end touches the point.
            pa_center_type_m_ip.i_adj = 0
            ih = num_entities
            For ii = 1 To ih
                If entities1(ii).i_start_point = i_bound_end Then
                    pa_center_type_m_ip.i_adj = pa_center_type_m_ip.i_adj + 1
                    pa_center_type_m_ip.ip = i_bound_end
                    pa_center_type_m_ip.arr_adj(pa_center_type_m_ip.i_adj) = ii
                    pa_center_type_m_ip.start_or_end(pa_center_type_m_ip.i_adj) = modDataStructures.SoE.START__
                    pa_center_type_m_ip.xb = 1.0E+32
                    pa_center_type_m_ip.yb = 1.0E+32
                ElseIf entities1(ii).i_end_point = i_bound_end Then
                    pa_center_type_m_ip.i_adj = pa_center_type_m_ip.i_adj + 1
                    pa_center_type_m_ip.ip = i_bound_end
                    pa_center_type_m_ip.arr_adj(pa_center_type_m_ip.i_adj) = ii
                    pa_center_type_m_ip.start_or_end(pa_center_type_m_ip.i_adj) = modDataStructures.SoE.END__
                    pa_center_type_m_ip.xb = 1.0E+32
                    pa_center_type_m_ip.yb = 1.0E+32
                End If
            Next ii
            num_ent_in_subr = pa_center_type_m_ip.i_adj
            For ihd = 1 To num_ent_in_subr
                ihe = pa_center_type_m_ip.arr_adj(ihd)
                If pa_center_type_m_ip.start_or_end(ihd) = modDataStructures.SoE.START__ Then
                    i_other_initial_bc = entities1(ihe).i_end_point
                Else
                    i_other_initial_bc = entities1(ihe).i_start_point
                End If
                ' Same angle test at the chosen end point, this time between ip_final and the far
                ' end of each entity meeting that end point.
                d_angle = modD_ANGLE.d_angle(points(i_bound_end).x, points(i_bound_end).y, points(ip_final).x, points(ip_final).y, points(i_other_initial_bc).x, points(i_other_initial_bc).y)
                If d_angle > Math.PI Then
                    d_angle = 2.0 * Math.PI - d_angle
                End If
                If big4 > d_angle Then
                    big4 = d_angle
                End If
                If d_angle < uaa Then
                    faulty_connection_encountered = True
                    GoTo L_return
                End If
            Next ihd
            'ember: processing_3_1a & processing_4_1a Test possible intersections with existing entities.
            If Not modI2B_4.processing_3_1a(fast_or_rigorous, first_or_second_call__i_to_b, i, ip_final, i_bound_end, points, entities, entities1, subregions, subregions1, too_close_point_tol) Then
                faulty_connection_encountered = True
                GoTo L_return
            End If
            If Not modI2B_4.processing_4_1a(fast_or_rigorous, first_or_second_call__i_to_b, i, ip_final, i_bound_end, points, entities, entities1, subregions, subregions1, too_close_point_tol) Then
                faulty_connection_encountered = True
                GoTo L_return
            End If

            icol = 1
        End If

        If icol = 2 Then
            ' Splitting is refused when the boundary entity's name starts with L#a or L#e.
            If Microsoft.VisualBasic.Left(entities(ibent_final).name, 1) = "L" And Microsoft.VisualBasic.Mid(entities(ibent_final).name, 2, 1) = "#" And (Microsoft.VisualBasic.Mid(entities(ibent_final).name, 3, 1) = "a" Or Microsoft.VisualBasic.Mid(entities(ibent_final).name, 3, 1) = "e") Then
                faulty_connection_encountered = True
                GoTo L_return
            End If

            ' The new point is named P# plus the running counter as padded by
            ' modARCS.AddZerosInString. It inherits the original number and name of the entity it
            ' is placed on.
            i_new_point = i_new_point + 1
            num_points = num_points + 1
            nup = num_points
            If nup > modDataStructures.MAX_POINTS Then
                s = "Increase MAX_POINTS in qb_drv.h . \n"
                modQB.messegef(s)
                static_viene_tanto_cuanto = False
                Exit Function

            End If
            ' points is enlarged when its upper bound is below the new count.
            If UBound(points) < nup Then
                ReDim Preserve points(nup)
            End If
            With points(nup)
                .name = ("P#" + modARCS.AddZerosInString(i_new_point, 6)).ToCharArray
            End With
            points(nup).x = x_final
            points(nup).y = y_final
            points1(nup).cd_point = False
            points1(nup).original_number = entities1(ibent_final).original_number
            modORI_SAVE.StrCpy(points1(nup).original_name, entities1(ibent_final).original_name)
        ElseIf icol_eXact_start <> 0 Then
            nup = icol_eXact_start
        Else
            nup = iha_eXact_end
        End If

        'this creates internal entity between their extremes and center.
        i_new_segment = i_new_segment + 1
        num_entities = num_entities + 1
        icengz2 = num_entities
        If num_entities > modDataStructures.max_entities Then
            s = "Increase MAX_ENTITIES in 'qb_drv.h' . \n"
            modQB.messegef(s)
            static_viene_tanto_cuanto = False
            Exit Function
        End If
        'name ,Entity_Type,start_point,end_point,Step_Definition,segmen types,numsegments etc
        With entities(icengz2)
            .name = ("L$" + modARCS.AddZerosInString(i_new_segment, 6)).ToCharArray
        End With
        'ember, i_new_segment follows the index in entities1. NOT AT ALL
        entities(icengz2).Entity_Type = modDataStructures.Enum_Entity_Type.LINE_ENTITY
        modORI_SAVE.StrCpy(entities(icengz2).start_point, points(ip_final).name)
        modORI_SAVE.StrCpy(entities(icengz2).end_point, points(nup).name)
        entities1(icengz2).i_start_point = ip_final
        entities1(icengz2).i_end_point = nup
        entities1(icengz2).original_number = subregions1(i).original_number
        modORI_SAVE.StrCpy(entities1(icengz2).original_name, subregions1(i).original_name)
        entities(icengz2).Step_Definition = modDataStructures.Enum_Step_Definition.STEP_DEFINED
        ' cos_alpha_min collects the smallest step among the entities meeting the center, with
        ' each step capped at half that entity's end-to-end length. 1.0E+32 is the starting value
        ' for that minimum.
        cos_alpha_min = 1.0E+32

        iaz = pa(m_final).i_adj
        For iak = 1 To iaz 'Adjacent entities to point m
            ile = pa(m_final).arr_adj(iak)
            icol_eXact_start = entities1(ile).i_start_point
            iha_eXact_end = entities1(ile).i_end_point
            small3 = points(iha_eXact_end).y - points(icol_eXact_start).y
            big4 = modESD.Hypot(small3, points(iha_eXact_end).x - points(icol_eXact_start).x)
            Select Case entities(ile).Step_Definition
                Case modDataStructures.Enum_Step_Definition.STEP_DEFINED
                    interior_initial_step = entities(ile).step_size
                Case modDataStructures.Enum_Step_Definition.SEGMENTS_DEFINED
                    interior_initial_step = big4 / CDbl(entities(ile).num_segments)
            End Select
            If interior_initial_step > 0.5 * big4 Then
                interior_initial_step = 0.5 * big4
            End If
            If cos_alpha_min < interior_initial_step Then
                cos_alpha_min = cos_alpha_min
            Else
                cos_alpha_min = interior_initial_step
            End If
        Next iak
        'ip_final is center, nup is one of its 2 extremes. it belongs necessarily
        'ember to a previously introduced subregion_4 Not necessarily,it can be ip point being created.
        icol_eXact_start = entities1(ibent_final).i_start_point
        iha_eXact_end = entities1(ibent_final).i_end_point
        small3 = points(iha_eXact_end).y - points(icol_eXact_start).y
        p_start = modESD.Hypot(small3, points(iha_eXact_end).x - points(icol_eXact_start).x)
        ' The boundary step is capped at half the length of ibent_final, and the entity's own step
        ' may only shrink to that value.
        If boundary_initial_step > 0.5 * p_start Then
            boundary_initial_step = 0.5 * p_start
        End If
        If entities(ibent_final).step_size > boundary_initial_step Then
            entities(ibent_final).step_size = boundary_initial_step
        End If
        ' The new segment's step is the geometric mean of the boundary step and the smallest
        ' neighbouring step. It is capped at ten times that neighbouring step and at ten times the
        ' step of ibent_final, then scaled by 0.7 for FINE. Example: a boundary step of 4 and a
        ' neighbouring step of 1 give √4 = 2, which is within both caps and becomes 1.4 for FINE.
        entities(icengz2).step_size = modT_CDTE.sqrt(boundary_initial_step * cos_alpha_min)
        If entities(icengz2).step_size > 10.0 * cos_alpha_min Then
            entities(icengz2).step_size = 10.0 * cos_alpha_min
        End If
        '! slight variation of boundstep at each iteration. sequence: 7 , 3 end end.
        If entities(icengz2).step_size > 10.0 * entities(ibent_final).step_size Then
            entities(icengz2).step_size = 10.0 * entities(ibent_final).step_size
        End If

        If fine_or_dense_or_sparse = modDataStructures.Type_Interior.FINE Then
            entities(icengz2).step_size = entities(icengz2).step_size * 0.7
        End If
        ' The connecting entity is appended to sequence j, which is then marked BOUNDARY.
        subregions(i).seq(j).num_ent_in_seq = subregions(i).seq(j).num_ent_in_seq + 1
        subregions(i).seq(j).CheckMemory()
        icengz = subregions(i).seq(j).num_ent_in_seq
        modORI_SAVE.StrCpy(subregions(i).seq(j).ent_s_name(icengz), entities(icengz2).name)
        subregions1(i).seq_arr(j).i_ent_s(icengz) = icengz2
        subregions1(i).seq_arr(j).internal_or_boundary = modDataStructures.Type_Sequence_Connectivity.BOUNDARY
        ' ibent_final is split at nup: it keeps its start and now ends at nup, and a new line
        ' entity runs from nup to its old end. Both parts get the boundary step. The new piece is
        ' named L$ when ibent_final's second character is $ and L# otherwise, each with its own
        ' counter.
        If icol = 2 Then
            num_entities = num_entities + 1
            icengz3 = num_entities
            If icengz3 > modDataStructures.max_entities Then
                s = "Increase MAX_ENTITIES in 'qb_drv.h' . \n"
                modQB.messegef(s)
                static_viene_tanto_cuanto = False
                Exit Function
            End If
            icol_eXact_start = entities1(ibent_final).i_start_point
            iha_eXact_end = entities1(ibent_final).i_end_point
            entities(ibent_final).Step_Definition = modDataStructures.Enum_Step_Definition.STEP_DEFINED
            entities(ibent_final).step_size = boundary_initial_step
            entities1(ibent_final).i_end_point = nup
            modORI_SAVE.StrCpy(entities(ibent_final).end_point, points(nup).name)
            If Microsoft.VisualBasic.Mid(entities(ibent_final).name, 2, 1) = "$" Then
                i_new_segment = i_new_segment + 1
                With entities(icengz3)
                    .name = ("L$" + modARCS.AddZerosInString(i_new_segment, 6)).ToCharArray
                End With
            Else
                i_new_boundent = i_new_boundent + 1
                With entities(icengz3)
                    .name = ("L#" + modARCS.AddZerosInString(i_new_boundent, 6)).ToCharArray
                End With
            End If
            entities(icengz3).Entity_Type = modDataStructures.Enum_Entity_Type.LINE_ENTITY
            modORI_SAVE.StrCpy(entities(icengz3).start_point, points(nup).name)
            entities1(icengz3).i_start_point = nup
            modORI_SAVE.StrCpy(entities(icengz3).end_point, points(iha_eXact_end).name)
            entities1(icengz3).i_end_point = iha_eXact_end
            entities1(icengz3).original_number = entities1(ibent_final).original_number
            modORI_SAVE.StrCpy(entities1(icengz3).original_name, entities1(ibent_final).original_name)

            entities(icengz3).Step_Definition = modDataStructures.Enum_Step_Definition.STEP_DEFINED
            entities(icengz3).step_size = boundary_initial_step
            ' A positive ratio on the split entity gives the new piece a ratio of 1.
            If entities(ibent_final).ratio > 0.0 Then
                entities(icengz3).ratio = 1.0
            End If
        End If
        ' The new piece is added at the end of sequence iseq_final. reciprocal_sequence then
        ' inserts it in every other subregion whose boundary uses ibent_final, and a False from it
        ' is passed on.
        If icol = 2 Then
            subregions(i).seq(iseq_final).num_ent_in_seq = subregions(i).seq(iseq_final).num_ent_in_seq + 1
            subregions(i).seq(iseq_final).CheckMemory()
            nentents = subregions(i).seq(iseq_final).num_ent_in_seq
            If nentents > modDataStructures.MAX_ENTITIES_PER_SEQUENCE Then
                s = "Increase MAX_ENTITIES_PER_SEQUENCE in qb_drv.h . \n"
                modQB.messegef(s)
                static_viene_tanto_cuanto = False
                Exit Function
            End If
            modORI_SAVE.StrCpy(subregions(i).seq(iseq_final).ent_s_name(nentents), entities(icengz3).name)
            subregions1(i).seq_arr(iseq_final).i_ent_s(nentents) = icengz3
            If Not reciprocal_sequence(i, ibent_final, num_entities, entities, num_subregions, subregions, subregions1) Then
                introduce_new_data = False
                Exit Function
            End If
        End If
        'ember unique list_of_entities conforming this_center (ig)

        nactual = subregions(i).seq(iseq_final).num_ent_in_seq
        nprevious = subregions(i).seq(j).num_ent_in_seq
        ' Sequence j is then merged into iseq_final: its entries are copied after the existing
        ' ones and j is emptied. Example: with 5 entries in iseq_final and 2 in j, entries 6 and 7
        ' come from j's entries 1 and 2, iseq_final ends with a count of 7, and j with 0. The
        ' combined count must fit MAX_ENTITIES_PER_SEQUENCE, or the call returns False.
        If nactual + nprevious > modDataStructures.MAX_ENTITIES_PER_SEQUENCE Then
            s = "Increase MAX_ENTITIES_PER_SEQUENCE in 'qb_drv.h' .\n"
            modQB.messegef(s)
            introduce_new_data = False
            Exit Function
        End If 'joint all entities of them in  1 sequence( found before_or_after sequence_name)
        iext = 0
        For ixq = nactual + 1 To nactual + nprevious
            iext = iext + 1
            modORI_SAVE.StrCpy(subregions(i).seq(iseq_final).ent_s_name(ixq), subregions(i).seq(j).ent_s_name(iext))
            subregions1(i).seq_arr(iseq_final).i_ent_s(ixq) = subregions1(i).seq_arr(j).i_ent_s(iext)
        Next ixq
        subregions(i).seq(j).num_ent_in_seq = 0
        subregions(i).seq(iseq_final).num_ent_in_seq = nactual + nprevious
        subregions(i).seq(iseq_final).CheckMemory()
        subregions1(i).seq_arr(j).internal_or_boundary = modDataStructures.Type_Sequence_Connectivity.BOUNDARY

L_return:
        ' This point is reached both on normal completion and after a refused connection, and in
        ' both cases the flag is still True. A refusal is therefore distinguished only by
        ' faulty_connection_encountered.
        introduce_new_data = static_viene_tanto_cuanto
    End Function

End Module
