Module modI2B_5
    ''' <summary>
    ''' Buffer holding a copy of a ccw order while it is rewritten in place. It is allocated once,
    ''' with room for MAX_ENTITIES_PER_BOUNDARY + 10 entries, and reused by later calls.
    ''' </summary>
    Private ibuffer() As Integer

    Public Sub release_introduce_new_data_1()
        ' Makes the next call allocate ibuffer again.
        firstTime = False

        Dim s(0) As Object
    End Sub

    Private firstTime As Boolean

    ''' <summary>
    ''' Returns False only when a point, entity or per-boundary limit is exceeded. A rejected
    ''' connection returns True with faulty_connection_encountered set, so callers must check both.
    ''' The flag is only ever set here, never cleared.
    ''' </summary>
    Public Function introduce_new_data_1(
            ByRef fast_or_rigorous As Type_Speed_Option,
            ByRef first_or_second_call__i_to_b As Integer,
            ByRef small_angle_limit As Double, ByRef dist_min As Double, ByRef constant_or_linear As Type_Step,
            ByRef fine_or_dense_or_sparse As Type_Interior, ByRef coef As Double, ByRef i As Integer, ByRef j As Integer,
            ByRef pa() As PointAdj, ByRef m_final As Integer, ByRef ip_final As Integer,
            ByRef x_final As Double, ByRef y_final As Double, ByRef ibent_final As Integer, ByRef iseq_final As Integer,
            ByRef too_close_point_tol As Double, ByRef i_new_point As Integer, ByRef num_points As Integer,
            ByRef points() As Type_Point, ByRef points1() As Type_Point1,
            ByRef i_new_segment As Integer, ByRef i_new_boundent As Integer,
            ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1,
            ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1,
            ByRef faulty_connection_encountered As Boolean) As Boolean
        'header:    /* PURPOSE: Introduce a new point along a boundary entity
        '*          and join it with a line to a selected interior point to
        '*          form a new triangle. Update all data structures. */
        '/* SAME AS introduce_new_data IN antq_i2b.c, APART FROM the fact that it is related to I2B_5 and
        'that it process the first or the second interior point act. */

        Dim s As String
        Dim lb As Double, lc As Double
        Dim ln As Integer

        ' pa_vertex is module-level and must be reset on each call before it is refilled.
        pa_vertex.Initialize()

        ' firstTime is True once ibuffer exists; the name is the reverse of its meaning.
        If Not firstTime Then
            ReDim ibuffer(MAX_ENTITIES_PER_BOUNDARY + 10)
            firstTime = True
        End If
        ' Module-level state persists between calls, so this function must not run re-entrantly. A
        ' variable that is not reassigned keeps the previous call's value; for example, bent_step
        ' does when Step_Definition matches neither case.
        result = True

        '/* Convert the small_angle_limit from degrees to radians. */
        small_angle = small_angle_limit * (2.0 * Math.PI / 360.0)

        '/* Length of the current boundary entity. */
        bent_length = Hypot(points(entities1(ibent_final).i_end_point).y - points(entities1(ibent_final).i_start_point).y,
                            points(entities1(ibent_final).i_end_point).x - points(entities1(ibent_final).i_start_point).x)

        '/* In the following if, note that the step_size of the current entity
        '*  is supposed to be defined for the mesh refinement on all cases.
        '*  Furthermore, notice that for constant meshing the size of all
        '*  entities should be the same. */
        Select Case entities(ibent_final).Step_Definition
            Case Enum_Step_Definition.STEP_DEFINED
                bent_step = entities(ibent_final).step_size
            Case Enum_Step_Definition.SEGMENTS_DEFINED
                '/* Assume approximately uniform length segments. */
                bent_step = bent_length / entities(ibent_final).num_segments * (1.0 + 10.0 * modT_CDTE.sqrt(DBL_EPSILON))
        End Select

        i_start = entities1(ibent_final).i_start_point
        i_first = entities1(ibent_final).i_start_point
        i_end = entities1(ibent_final).i_end_point
        i_last = entities1(ibent_final).i_end_point
        lb = points(i_first).y - y_final
        lc = points(i_first).x - x_final
        dist_to_start = Hypot(lb, lc)
        lc = points(i_last).y - y_final
        lb = points(i_last).x - x_final
        dist_to_end = Hypot(lc, lb)
        If dist_to_start < dist_to_end Then
            dist_nearest = dist_to_start
            ' A zero index marks the farther end, so i_first or i_last stays nonzero only for the
            ' nearer end point. On equal distances the end point is chosen. Later code tests
            ' i_first <> 0 to pick the end, so point index 0 must never be a real point.
            i_last = 0
        Else
            dist_nearest = dist_to_end
            i_first = 0
        End If

        ' Mode 2 splits the boundary entity at a new point (x_final, y_final). Mode 1 reuses its
        ' nearer end point. Mode 1 is chosen only when dist_min is at least 1e28 and every angle
        ' check and both processing calls pass.
        add_mode = 2

        If dist_min >= 1.0E+28 Then
            '* Check the angles formed at ip_final and at the nearer end point *
            '* of the boundary entity by the proposed connection.               */
            min_angle = 1.0E+32
            ' Each entity adjacent to ip_final is assumed to have ip_final as one end; the other
            ' end becomes ip_other.
            ln = pa(m_final).i_adj
            k_adj = 1
            Do While k_adj <= ln
                j_adj = pa(m_final).arr_adj(k_adj)
                If entities1(j_adj).i_start_point = ip_final Then
                    ip_other = entities1(j_adj).i_end_point
                Else
                    ip_other = entities1(j_adj).i_start_point
                End If

                If dist_to_start < dist_to_end Then
                    ip_vertex = i_start
                Else
                    ip_vertex = i_end
                End If

                angle = d_angle(points(ip_final).x, points(ip_final).y,
                                points(ip_vertex).x, points(ip_vertex).y,
                                points(ip_other).x, points(ip_other).y)

                '/* Add consistency check for sufficiently different
                '*  successive points on each boundary. */
                If angle > Math.PI Then angle = 2.0 * Math.PI - angle
                If min_angle > angle Then min_angle = angle

                If angle < small_angle Then
                    faulty_connection_encountered = True
                    GoTo finish
                End If
                k_adj += 1
            Loop

            If i_first <> 0 Then
                ip_vertex = i_start
            Else
                ip_vertex = i_end
            End If

            pa_vertex.i_adj = 0
            Dim aa As Integer = num_entities
            k_ent_all = 1
            ' This is a full scan of all entities to collect those touching ip_vertex, with the
            ' cost growing with num_entities. start_or_end records which end matched, so the
            ' opposite end can be taken below.
            Do While k_ent_all <= aa
                If entities1(k_ent_all).i_start_point = ip_vertex Then
                    pa_vertex.i_adj += 1
                    pa_vertex.ip = ip_vertex
                    pa_vertex.arr_adj(pa_vertex.i_adj) = k_ent_all
                    pa_vertex.start_or_end(pa_vertex.i_adj) = SoE.START__
                    pa_vertex.xb = 1.0E+32
                    pa_vertex.yb = 1.0E+32

                ElseIf entities1(k_ent_all).i_end_point = ip_vertex Then
                    pa_vertex.i_adj += 1
                    pa_vertex.ip = ip_vertex
                    pa_vertex.arr_adj(pa_vertex.i_adj) = k_ent_all
                    pa_vertex.start_or_end(pa_vertex.i_adj) = SoE.END__
                    pa_vertex.xb = 1.0E+32
                    pa_vertex.yb = 1.0E+32
                End If
                k_ent_all += 1
            Loop


            Dim bb As Integer = pa_vertex.i_adj
            k_adj = 1
            Do While k_adj <= bb
                j_adj = pa_vertex.arr_adj(k_adj)
                If pa_vertex.start_or_end(k_adj) = SoE.START__ Then
                    ip_other = entities1(j_adj).i_end_point
                Else
                    ip_other = entities1(j_adj).i_start_point
                End If

                ' The angle here is at the boundary end point, between the proposed connection to
                ' ip_final and each entity meeting there.
                angle = d_angle(points(ip_vertex).x, points(ip_vertex).y,
                        points(ip_final).x, points(ip_final).y,
                        points(ip_other).x, points(ip_other).y)

                '/* Add consistency check for sufficiently different
                '*  successive points on each boundary. */
                If angle > Math.PI Then angle = 2.0 * Math.PI - angle
                If min_angle > angle Then min_angle = angle

                If angle < small_angle Then
                    faulty_connection_encountered = True
                    GoTo finish
                End If
                k_adj += 1
            Loop

            ' A False from either processing call rejects the connection exactly like a small
            ' angle does.
            If Not processing_3_1a(fast_or_rigorous, first_or_second_call__i_to_b, i, ip_final, ip_vertex, points, entities, entities1, subregions, subregions1, too_close_point_tol) Then
                faulty_connection_encountered = True
                GoTo finish
            End If

            If Not processing_4_1a(fast_or_rigorous, first_or_second_call__i_to_b, i, ip_final, ip_vertex, points, entities, entities1, subregions, subregions1, too_close_point_tol) Then
                faulty_connection_encountered = True
                GoTo finish
            End If

            add_mode = 1
        End If

        '/* Add entities. For constant mesh adjust #segments such that
        '*  step_size remains fixed. For linear mesh adjust the
        '*  step_size of the
        '*  introduced entities from the step_size at the vertices.
        '*  It is assumed that .ratio of all entities in current boundary are
        '*  equal either to 1. or to -1. */
        If add_mode = 2 Then
            If Mid(entities(ibent_final).name, 1, 1) = "L" And Mid(entities(ibent_final).name, 2, 1) = "#" And (Mid(entities(ibent_final).name, 3, 1) = "a" Or Mid(entities(ibent_final).name, 3, 1) = "e") Then
                '/* Note that although in the present case this procedure changes the
                '*  previous boundary entity to an internal one, the present added
                '*  internal entity will be classified as a boundary one at the end
                '*  in classify_mesh_entities() !!! */
                faulty_connection_encountered = True
                GoTo finish
            End If

            'add_new_point:
            i_new_point += 1
            num_points += 1
            new_point = num_points
            If new_point > MAX_POINTS Then
                s = "Increase MAX_POINTS in qb_drv.h . \n"
                Call messegef(s)
                result = False
                GoTo finish
            End If

            points(new_point).name = CType("P#" & ModARCS.AddZerosInString(i_new_point, 6), Char())
            points(new_point).x = x_final
            points(new_point).y = y_final
            points1(new_point).cd_point = False
            ' The new point inherits its original number and name from the boundary entity it lies
            ' on. The new segment instead takes them from subregion i.
            points1(new_point).original_number = entities1(ibent_final).original_number
            ModORI_SAVE.StrCpy(points1(new_point).original_name, entities1(ibent_final).original_name)
        Else
            If i_first <> 0 Then
                new_point = i_first
            Else
                new_point = i_last
            End If
        End If

        'add_segment:
        i_new_segment += 1
        ' The connecting segment is added in both modes and always runs from ip_final to
        ' new_point.
        num_entities += 1
        ' /* PLACE new values for new point and new segment in usable arrays and lists. */
        new_seg = num_entities


        'check_if_array_space_sufficient() : Check if maximum dimensions sufficient.
        If (num_entities > max_entities) Then
            s = "Increase MAX_ENTITIES in 'qb_drv.h' . \n"
            Call messegef(s)
            result = False
            GoTo finish
        End If

        entities(new_seg).name = CType("L$" & ModARCS.AddZerosInString(i_new_segment, 6), Char())

        entities(new_seg).Entity_Type = Enum_Entity_Type.LINE_ENTITY
        ModORI_SAVE.StrCpy(entities(new_seg).start_point, points(ip_final).name)
        ModORI_SAVE.StrCpy(entities(new_seg).end_point, points(new_point).name)
        entities1(new_seg).i_start_point = ip_final
        entities1(new_seg).i_end_point = new_point
        entities1(new_seg).original_number = subregions1(i).original_number
        ModORI_SAVE.StrCpy(entities1(new_seg).original_name, subregions1(i).original_name)
        entities(new_seg).Step_Definition = Enum_Step_Definition.STEP_DEFINED
        min_step = 1.0E+32
        '    Define an initial characteristic step_size for the newly introduced entity
        '    from the smallest step_size of the entities adjoining ip_final.
        For i_ord = 1 To pa(m_final).i_adj

            j_ent = pa(m_final).arr_adj(i_ord)

            '   *  entities1(j)->i_start_point is either ip_final or
            '   *  entities1(j)->i_end_point is either ip_final */
            i_first = entities1(j_ent).i_start_point
            i_last = entities1(j_ent).i_end_point
            lb = points(i_last).y - points(i_first).y
            lc = points(i_last).x - points(i_first).x
            adj_length = Hypot(lb, lc)

            Select Case entities(j_ent).Step_Definition
                Case Enum_Step_Definition.STEP_DEFINED
                    adj_step = entities(j_ent).step_size
                Case Enum_Step_Definition.SEGMENTS_DEFINED
                    adj_step = adj_length / entities(j_ent).num_segments
            End Select
            If adj_step > 0.5 * adj_length Then adj_step = 0.5 * adj_length
            ' min_step ends as the smallest adjacent step, each first capped at half its entity's
            ' length. With no adjacent entities it stays 1e32, and the 10 * min_step cap below has
            ' no effect.
            If min_step < adj_step Then
                min_step = min_step
            Else
                min_step = adj_step
            End If
        Next i_ord

        ' ibent_final has not been split yet, so this is still the full entity length.
        i_first = entities1(ibent_final).i_start_point
        i_last = entities1(ibent_final).i_end_point
        lc = points(i_last).y - points(i_first).y
        lb = points(i_last).x - points(i_first).x
        bent_length = Hypot(lc, lb)

        If bent_step > 0.5 * bent_length Then bent_step = 0.5 * bent_length
        ' The boundary entity's own step is lowered before it is used as a cap for the new
        ' segment.
        If entities(ibent_final).step_size > bent_step Then entities(ibent_final).step_size = bent_step

        '/*ssss 286644 Maybe it should be divided by the number of segments
        '*  that constitute this entity.
        ' ssss*/
        entities(new_seg).step_size = modT_CDTE.sqrt(bent_step * min_step)

        '/*ssss  The step_size of the newly introduced entity may not be greater
        '*    than 10 times the minimum of all characteristic stepsizes around.
        '*     this is necessary for reasons related to broken triangles. ssss*/
        If entities(new_seg).step_size > 10.0 * min_step Then
            entities(new_seg).step_size = 10.0 * min_step
        End If

        If entities(new_seg).step_size > 10.0 * entities(ibent_final).step_size Then
            entities(new_seg).step_size = 10.0 * entities(ibent_final).step_size
        End If
        '/*ssss the newly introduced point is closer to the existing boundary
        '  point. Therefore, its characteristic step size is smaller than that
        '   of an interior point to the existing boundary. ssss*/

        If fine_or_dense_or_sparse = Type_Interior.FINE Then
            entities(new_seg).step_size = entities(new_seg).step_size * 0.7
        End If

        ' add new entity to the sequence
        subregions(i).seq(j).num_ent_in_seq = subregions(i).seq(j).num_ent_in_seq + 1

        subregions(i).seq(j).CheckMemory()

        n_seq_ent = subregions(i).seq(j).num_ent_in_seq
        ModORI_SAVE.StrCpy(subregions(i).seq(j).ent_s_name(n_seq_ent), entities(new_seg).name)
        subregions1(i).seq_arr(j).CheckMemory(n_seq_ent)
        subregions1(i).seq_arr(j).i_ent_s(n_seq_ent) = new_seg
        subregions1(i).seq_arr(j).internal_or_boundary = Type_Sequence_Connectivity.BOUNDARY

        If add_mode = 2 Then
            num_entities += 1
            new_bound_ent = num_entities

            If new_bound_ent > max_entities Then
                s = "Increase MAX_ENTITIES in 'qb_drv.h' . \n"
                Call messegef(s)
                result = False
                GoTo finish
            End If

            ' Read the old end point before it is overwritten with new_point at the next step;
            ' new_bound_ent must end where ibent_final used to end.
            i_first = entities1(ibent_final).i_start_point
            i_last = entities1(ibent_final).i_end_point

            'reduce_initial_boundary_entity_and_add_new_segment
            entities(ibent_final).Step_Definition = Enum_Step_Definition.STEP_DEFINED
            entities(ibent_final).step_size = bent_step
            ' From here on, ibent_final runs from its old start to new_point, and new_bound_ent
            ' covers the remainder.
            entities1(ibent_final).i_end_point = new_point
            ModORI_SAVE.StrCpy(entities(ibent_final).end_point, points(new_point).name)

            ' create_new_entity
            If Mid(entities(ibent_final).name, 2, 1) = "$" Then
                i_new_segment += 1
                entities(new_bound_ent).name = CType("L$" & ModARCS.AddZerosInString(i_new_segment, 6), Char())
            Else
                i_new_boundent += 1
                entities(new_bound_ent).name = CType("L#" & ModARCS.AddZerosInString(i_new_boundent, 6), Char())
            End If
            entities(new_bound_ent).Entity_Type = Enum_Entity_Type.LINE_ENTITY

            ModORI_SAVE.StrCpy(entities(new_bound_ent).start_point, points(new_point).name)
            entities1(new_bound_ent).i_start_point = new_point
            ModORI_SAVE.StrCpy(entities(new_bound_ent).end_point, points(i_last).name)
            entities1(new_bound_ent).i_end_point = i_last

            entities1(new_bound_ent).original_number = entities1(ibent_final).original_number
            ModORI_SAVE.StrCpy(entities1(new_bound_ent).original_name, entities1(ibent_final).original_name)

            entities(new_bound_ent).Step_Definition = Enum_Step_Definition.STEP_DEFINED
            entities(new_bound_ent).step_size = bent_step
            If entities(ibent_final).ratio > 0.0 Then
                entities(new_bound_ent).ratio = 1.0
            Else
                entities(new_bound_ent).ratio = -1.0
            End If
        End If

        '   * /* Add new entities to the list of entities belonging to the enclosing region. */
        If add_mode = 2 Then
            subregions(i).num_ent_in_reg += 1
            subregions(i).CheckMemoryEnt()
            n_ent_reg = subregions(i).num_ent_in_reg

            If (n_ent_reg > MAX_ENTITIES_PER_BOUNDARY) Then
                s = " Increase MAX_ENTITIES_PER_BOUNDARY in 'qb_drv.h' .\n"
                Call messegef(s)
                result = False
                GoTo finish
            End If

            If UBound(subregions(i).ent_name) < n_ent_reg Then
                ReDim Preserve subregions(i).ent_name(n_ent_reg)
            End If
            ModORI_SAVE.StrCpy(subregions(i).ent_name(n_ent_reg), entities(new_bound_ent).name)
            ' This name list only grows at its end; geometric order is kept only in i_ccw_order.
            subregions1(i).sub_ent.i_ent_name(n_ent_reg) = new_bound_ent

            ' n_ent_reg was raised by one, so ibent_final must occur exactly once in the old
            ' order; each extra occurrence would write one entry past the new count. The limit
            ' check above keeps these indices within ibuffer.
            For i_ord = 1 To n_ent_reg - 1
                ibuffer(i_ord) = subregions1(i).i_ccw_order(i_ord)
            Next i_ord

            ' Rebuild the counterclockwise order so the split entity's two halves stay adjacent. A
            ' positive entry gets the new piece after it, and a negative entry gets -new_bound_ent
            ' before it. Example: [3, -7, 5] with ibent_final 7 and new entity 12 becomes [3, -12,
            ' -7, 5], and [3, 7, 5] becomes [3, 7, 12, 5].
            i_ord = 0
            For i_buf = 1 To n_ent_reg - 1
                ccw_val = ibuffer(i_buf)

                If Math.Abs(ccw_val) <> ibent_final Then
                    i_ord += 1
                    subregions1(i).i_ccw_order(i_ord) = ibuffer(i_buf)
                Else
                    '/* Substitute +/-entity with the newly created segment with
                    '* corresponding orientation if this segment is created for
                    '* the first time of the one and the only entity with index
                    '*  ibent_final. */

                    If ccw_val > 0 Then
                        i_ord += 1
                        subregions1(i).i_ccw_order(i_ord) = ibuffer(i_buf)
                        i_ord += 1
                        subregions1(i).i_ccw_order(i_ord) = new_bound_ent
                    Else
                        i_ord += 1
                        subregions1(i).i_ccw_order(i_ord) = -new_bound_ent
                        i_ord += 1
                        subregions1(i).i_ccw_order(i_ord) = ibuffer(i_buf)
                    End If
                End If
            Next i_buf

            '* Add the new entity also to the other subregions that contain ibent_final.

            For k_sub = 1 To num_subregions
                '/* main_loopg: */
                If k_sub <> i Then
                    n_ent_other = subregions(k_sub).num_ent_in_reg
                    ' The loop bound is evaluated once at the start of the loop, so raising
                    ' n_ent_other inside it does not extend the scan.
                    For k_list = 1 To n_ent_other
                        If Math.Abs(subregions1(k_sub).i_ccw_order(k_list)) = ibent_final Then

                            subregions(k_sub).num_ent_in_reg = subregions(k_sub).num_ent_in_reg + 1
                            subregions(k_sub).CheckMemoryEnt()
                            n_ent_other = subregions(k_sub).num_ent_in_reg
                            If (UBound(subregions(k_sub).ent_name)) < n_ent_other Then
                                ReDim Preserve subregions(k_sub).ent_name(n_ent_other)
                            End If

                            If (n_ent_other > MAX_ENTITIES_PER_BOUNDARY) Then
                                s = " Increase MAX_ENTITIES_PER_BOUNDARY in 'qb_drv.h' .\n"
                                Call messegef(s)
                                result = False
                                GoTo finish
                            End If

                            ModORI_SAVE.StrCpy(subregions(k_sub).ent_name(n_ent_other), entities(new_bound_ent).name)
                            subregions1(k_sub).sub_ent.i_ent_name(n_ent_other) = new_bound_ent
                            For i_ord = 1 To n_ent_other - 1
                                ibuffer(i_ord) = subregions1(k_sub).i_ccw_order(i_ord)
                            Next i_ord

                            i_ord = 0
                            For i_buf = 1 To n_ent_other - 1
                                ccw_val = ibuffer(i_buf)

                                If Math.Abs(ccw_val) <> ibent_final Then
                                    i_ord += 1
                                    subregions1(k_sub).i_ccw_order(i_ord) = ibuffer(i_buf)

                                Else
                                    '/* Substitute +/-entity with the newly created segment with corresponding orientation. */
                                    If (ccw_val > 0) Then

                                        i_ord += 1
                                        subregions1(k_sub).i_ccw_order(i_ord) = ibuffer(i_buf)
                                        i_ord += 1
                                        subregions1(k_sub).i_ccw_order(i_ord) = new_bound_ent
                                    Else
                                        i_ord += 1
                                        subregions1(k_sub).i_ccw_order(i_ord) = -new_bound_ent
                                        i_ord += 1
                                        subregions1(k_sub).i_ccw_order(i_ord) = ibuffer(i_buf)
                                    End If
                                End If
                            Next i_buf
                            Exit For
                            '/* The procedura assumes that the entity with index ibent_final is passed
                            '*  not more than once for each sequence from point to mesh. Otherwise
                            '*  the break above should be deleted.    */
                        End If
                    Next k_list
                    n_seq = subregions(k_sub).nseq
                    For k_seq = 1 To n_seq
                        n_ent_seq = subregions(k_sub).seq(k_seq).num_ent_in_seq
                        For k_list = 1 To n_ent_seq
                            '/* Find out if another entity has already been
                            '*  introduced for this sequence existing at ip_final. */
                            If Math.Abs(subregions1(k_sub).seq_arr(k_seq).i_ent_s(k_list)) = ibent_final Then

                                subregions(k_sub).seq(k_seq).num_ent_in_seq = subregions(k_sub).seq(k_seq).num_ent_in_seq + 1
                                subregions(k_sub).seq(k_seq).CheckMemory()
                                n_ent_seq = subregions(k_sub).seq(k_seq).num_ent_in_seq

                                If n_ent_seq > MAX_ENTITIES_PER_SEQUENCE Then
                                    s = " Increase MAX_ENTITIES_PER_SEQUENCE in 'qb_drv.h' .\n"
                                    Call messegef(s)
                                    result = False
                                    GoTo finish
                                End If

                                ModORI_SAVE.StrCpy(subregions(k_sub).seq(k_seq).ent_s_name(n_ent_seq), entities(new_bound_ent).name)
                                subregions1(k_sub).seq_arr(k_seq).i_ent_s(n_ent_seq) = new_bound_ent
                                ' Leaves both sequence loops and moves to the next subregion.
                                GoTo next_subregion
                            End If
                        Next k_list
                    Next k_seq
                End If
next_subregion:
            Next k_sub
        End If

' Every exit passes through here. Updates made before a failing limit check are not undone.
finish:
        introduce_new_data_1 = result
    End Function

    Private small_angle As Double, dist_nearest As Double, dist_to_start As Double
    Private adj_step As Double, adj_length As Double, min_step As Double, bent_length As Double, bent_step As Double, dist_to_end As Double
    Private angle As Double, min_angle As Double

    Private n_ent_seq As Integer, k_list As Integer, k_sub As Integer, n_ent_reg As Integer, ip_vertex As Integer, j_adj As Integer
    Private new_bound_ent As Integer, new_point As Integer, i_last As Integer, i_start As Integer, j_ent As Integer
    Private i_ord As Integer, i_buf As Integer, i_first As Integer, i_end As Integer, n_seq_ent As Integer, new_seg As Integer
    Private k_adj As Integer, ip_other As Integer, ccw_val As Integer, n_ent_other As Integer, n_seq As Integer
    Private k_ent_all As Integer, k_seq As Integer
    Private result As Boolean

    Private pa_vertex As New PointAdj
    Private add_mode As Integer

End Module
