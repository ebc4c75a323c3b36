''' <summary>
''' Connects each subregion sequence not yet marked BOUNDARY to the boundary, making at most one
''' connection per sequence in each pass, with working state held in module-level variables shared
''' with release_i_to_b. i_to_b first drops empty sequences. For each remaining sequence it fills pa
''' through modSI2SB1.filling_pa_array, then builds trial segments for every pa entry and filters
''' them through processing_2_1, 1_1, 4_1 and 3_1 in that order. It picks the candidate with the
''' smallest dist_min and hands it to introduce_new_data_1. Rejected candidates are masked with
''' 1.0E+40 and selection repeats, and whole passes may restart with a lower too-close tolerance.
''' </summary>
Module modI2B_NEW

    ''' <summary>
    ''' Amount subtracted from small_angle_limit_cos before a restart from label 1000 while internal
    ''' sequences remain.
    ''' </summary>
    Const SMALL_ANGLE_STEP = 10.0
    Const MAX_FAULTY_CONS As Short = 5000
    Dim swap As modDataStructures.IntersectionPoint1
    ''' <summary>
    ''' Work array kept between calls: the first call after release_i_to_b (firstTime False)
    ''' allocates 2*MAX_ENTITIES_PER_SEQUENCE+10 slots and initializes indices from 1, and later
    ''' calls reuse it as is.
    ''' </summary>
    Dim pa() As modDataStructures.PointAdj
    Dim firstTime As Boolean
    Dim i As Integer, nent_in_seq As Integer, jseq As Integer, jseq2st_save As Integer, ir As Integer, jdummy As Integer
    Dim nseq As Integer, j As Integer, jpa As Integer, imindist As Integer, npa As Integer, jentin As Integer
    Dim max_iteration As Integer, jdum2 As Integer, entin As Integer, ip_buf As Integer, jpa_buf As Integer
    Dim i_new_point_last_saved As Integer, i_new_segment_last_saved As Integer, i_new_boundent_last_saved As Integer
    ''' <summary>
    ''' too_close_point_tol1 is passed to the processing steps and introduce_new_data_1; it is
    ''' reassigned at the start of every i_to_b call and lowered by the retry at label 3000.
    ''' </summary>
    Dim rmin As Double, small_angle_limit_cos As Double, rmin0 As Double, xi_buf As Double, yi_buf As Double, dist_min As Double, too_close_point_tol1 As Double
    ''' <summary>
    ''' The ICC16 flag goes into introduce_new_data_1 by reference; if it comes back True, the
    ''' chosen candidate is discarded and selection repeats.
    ''' </summary>
    Dim ok As Boolean, ok_internal_seq As Boolean, ICC16__BOUNDARY_POINTS_TOO_CLOSE As Boolean
    ''' <summary>
    ''' Candidate list for one pa entry with slots 0 to 190; Initialize must run before use because
    ''' the VBFixedArray attribute alone does not allocate the array inside a Structure.
    ''' </summary>
    Public Structure IntpointArray
        <VBFixedArray(190)> Public intpoint() As modDataStructures.IntersectionPoint
        Public Sub Initialize()
            ReDim intpoint(190)
        End Sub
    End Structure
    ''' <summary>
    ''' Shrinks pa and clears firstTime, so the next i_to_b call reallocates and reinitializes it.
    ''' </summary>
    Sub release_i_to_b()
        firstTime = False
        ReDim pa(0)
    End Sub
    ''' <summary>
    ''' Returns False only when a helper fails, and those paths jump to label 3001 without writing
    ''' the i_new_* counters back; otherwise unprocessed_sequences_remain is True exactly when some
    ''' sequence is still marked INTERNAL after the last pass.
    ''' </summary>
    Public Function i_to_b(ByRef Max_Iterations As Integer, ByRef small_angle_limit_required As Double, ByRef fast_or_rigorous As modDataStructures.Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer, ByRef too_close_point_tol_can_be_reduced As Boolean, ByRef num_points As Integer, ByRef points() As modDataStructures.Type_Point, ByRef points1() As modDataStructures.Type_Point1, ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef entities1() As modDataStructures.Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As modDataStructures.Type_Subregion, ByRef subregions1() As modDataStructures.Type_Subregion1, ByRef coef As Double, ByRef fine_or_dense_or_sparse As modDataStructures.Type_Interior, ByRef con_lin_auto As modDataStructures.Type_Step, ByRef i_new_point_last As Integer, ByRef i_new_segment_last As Integer, ByRef i_new_boundent_last As Integer, ByRef unprocessed_sequences_remain As Boolean) As Boolean
        Dim filling_pa_array As Boolean
        Dim skip_iteration As Integer, local_max_replace_iter As Integer
        Dim intpoint_array() As IntpointArray
        Dim smsg As String, msg As String
        If firstTime = False Then
            ReDim pa(2 * modDataStructures.MAX_ENTITIES_PER_SEQUENCE + 10)
            For jdummy = 1 To 2 * modDataStructures.MAX_ENTITIES_PER_SEQUENCE + 10
                pa(jdummy).Initialize()
            Next
            firstTime = True
        End If
        ok = True
        ReDim intpoint_array(0)

        ' The looser 1.5 tolerance applies only to rigorous constant-step runs with fewer than 2
        ' iterations; it is the value the label 3000 retry then lowers.
        If Max_Iterations < 2 And con_lin_auto = modDataStructures.Type_Step.CONSTANT_STEP And fast_or_rigorous = modDataStructures.Type_Speed_Option.RIGOROUS Then
            too_close_point_tol1 = 1.5
        Else
            too_close_point_tol1 = 0.7
        End If
2000:   small_angle_limit_cos = small_angle_limit_required
        ' introduce_new_data_1 receives these copies, and they reach the caller's counters only at
        ' label 11; each restart from label 2000 copies them again.
        i_new_point_last_saved = i_new_point_last
        i_new_segment_last_saved = i_new_segment_last
        i_new_boundent_last_saved = i_new_boundent_last
1000:   ' re-arrange the sequences according to definition order
        ' Compacts each subregion's sequence list in place, keeping order: sequences with 3, 0 and
        ' 2 entities become two sequences with 3 and 2 entities, and nseq becomes 2.
        For ir = 1 To num_subregions
            jseq2st_save = 0
            For jseq = 1 To subregions(ir).nseq
                If subregions(ir).seq(jseq).num_ent_in_seq > 0 Then
                    jseq2st_save = jseq2st_save + 1
                    StrCpy(subregions(ir).seq(jseq2st_save).name, subregions(ir).seq(jseq).name)
                    For j = 1 To subregions(ir).seq(jseq).num_ent_in_seq
                        StrCpy(subregions(ir).seq(jseq2st_save).ent_s_name(j), subregions(ir).seq(jseq).ent_s_name(j))
                    Next j
                    subregions(ir).seq(jseq2st_save).num_ent_in_seq = subregions(ir).seq(jseq).num_ent_in_seq
                    subregions(ir).seq(jseq2st_save).CheckMemory()
                End If
            Next jseq
            subregions(ir).nseq = jseq2st_save
            subregions(ir).CheckMemorySeq()
        Next ir

        For ir = 1 To num_subregions
            nseq = subregions(ir).nseq
            If nseq = 0 Then Call DisplayInformationByFormBySubregion2("Regions (" & Str(ir) & "/" & Str(num_subregions) & ") - Seqs (0/0)", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, Nothing, ir, 0)
            For jseq = 1 To nseq
                ' Only sequences not marked BOUNDARY are worked on here; the later scan looks for
                ' any still marked INTERNAL.
                If subregions1(ir).seq_arr(jseq).internal_or_boundary <> modDataStructures.Type_Sequence_Connectivity.BOUNDARY Then
                    smsg = "Regions (" & Str(ir) & "/" & Str(num_subregions) & ") - Seqs (" & Str(jseq) & "/" & Str(nseq) & ")"
                    Call DisplayInformationByFormBySubregion2(smsg, num_points, points, num_entities, entities, num_subregions, subregions, subregions1, Nothing, ir, jseq)
                    nent_in_seq = subregions(ir).seq(jseq).num_ent_in_seq
                    npa = 0
                    filling_pa_array = modSI2SB1.filling_pa_array(ir, jseq, nent_in_seq, entities1, subregions1, npa, pa)
                    If filling_pa_array = False Then
                        msg = " Error in filling_pa_array() upon return to i_to_b(). Stop.\n"
                        Call messegef(msg)
                        ok = False
                        GoTo 3001
                    End If
                    ' Rebuilt for every sequence with npa+1 initialized lists, so candidates from
                    ' a previous sequence never carry over.
                    If UBound(intpoint_array) > 0 Then ReDim intpoint_array(0)
                    ReDim intpoint_array(npa + 1)
                    For jpa = 1 To npa + 1
                        intpoint_array(jpa).Initialize()
                    Next
                    For jpa = 1 To npa
                        'initialization
                        pa(jpa).xb = 1.0E+32
                        pa(jpa).yb = 1.0E+32
                        ' The rmin returned here is enlarged by 10% before build_trial_segments_1
                        ' receives it.
                        If find_most_remote_point_on_boundary(ir, jpa, points, entities1, subregions, subregions1, pa, rmin, jentin) = False Then
                            msg = " Error in find_most_remote_point_on_boundary().Stop.\n"
                            Call messegef(msg)
                            ok = False
                            GoTo 3001
                        End If
                        rmin = rmin * 1.1
                        Call build_trial_segments_1(con_lin_auto, ir, jseq, jpa, rmin, nseq, points, entities, entities1, subregions, subregions1, pa, intpoint_array(jpa).intpoint)
                        ' Of the four processing steps, only a failure in processing_2_1 aborts
                        ' the whole call.
                        If processing_2_1(small_angle_limit_cos, ir, jpa, pa, points, entities, entities1, subregions1, intpoint_array(jpa).intpoint) = False Then
                            ok = False
                            GoTo 3001
                        End If
                        Call processing_1_1(small_angle_limit_cos, ir, jpa, pa, intpoint_array(jpa).intpoint, points, entities1, subregions1)
                        Call processing_4_1(fast_or_rigorous, first_or_second_call__i_to_b, ir, jpa, intpoint_array(jpa).intpoint, pa, points, entities, entities1, subregions, subregions1, too_close_point_tol1)
                        Call processing_3_1(fast_or_rigorous, first_or_second_call__i_to_b, ir, jpa, intpoint_array(jpa).intpoint, pa, points, entities, entities1, subregions, subregions1, too_close_point_tol1)
                    Next jpa
                    ' The loop from label 20 scans each point's candidates at indices 0 to 178 and
                    ' keeps the smallest dist_min over all points, along with its coordinates,
                    ' entity, point index and slot. Each rejection sets that slot to 1.0E+40 so
                    ' later scans skip it, and at most npa*180 rejections reported by
                    ' introduce_new_data_1 are accepted before the sequence is abandoned.
                    local_max_replace_iter = npa * 180
                    skip_iteration = 0
20:                 rmin0 = 3.0E+34
                    For jpa = 1 To npa
                        i = 0
                        dist_min = intpoint_array(jpa).intpoint(0).dist_min
                        For jdum2 = 1 To 178
                            If intpoint_array(jpa).intpoint(jdum2).dist_min < dist_min Then
                                i = jdum2
                                dist_min = intpoint_array(jpa).intpoint(jdum2).dist_min
                            End If
                        Next jdum2
                        If intpoint_array(jpa).intpoint(i).dist_min <= 4.0E+34 Then
                            If intpoint_array(jpa).intpoint(i).dist_min < rmin0 Then
                                rmin0 = intpoint_array(jpa).intpoint(i).dist_min
                                ' The entity is looked up through i_ccw_order at the candidate's
                                ' kent, with the sign dropped.
                                entin = Math.Abs(subregions1(ir).i_ccw_order(intpoint_array(jpa).intpoint(i).kent))
                                xi_buf = intpoint_array(jpa).intpoint(i).x
                                yi_buf = intpoint_array(jpa).intpoint(i).y
                                ip_buf = pa(jpa).ip
                                jpa_buf = jpa
                                imindist = i
                            End If
                        End If
                    Next jpa
                    i = imindist
                    ' rmin0 still above 2.5E+34 means no point offered a usable candidate, so the
                    ' sequence is left for another pass.
                    If rmin0 > 2.5E+34 Then
                        unprocessed_sequences_remain = True
                        GoTo 30
                    End If
                    ' A dist_min of exactly 1.0E+31 or 1.0E+32 is rejected without calling
                    ' introduce_new_data_1, and such rejections are not counted in skip_iteration.
                    If intpoint_array(jpa_buf).intpoint(i).dist_min = 1.0E+31 Or intpoint_array(jpa_buf).intpoint(i).dist_min = 1.0E+32 Then
                        ICC16__BOUNDARY_POINTS_TOO_CLOSE = True
                        intpoint_array(jpa_buf).intpoint(i).dist_min = 1.0E+40
                        GoTo 20
                    Else
                        ICC16__BOUNDARY_POINTS_TOO_CLOSE = False

                        ' Success with the flag left False ends work on this sequence after one
                        ' new connection, falling through to label 30.
                        If introduce_new_data_1(fast_or_rigorous, first_or_second_call__i_to_b, small_angle_limit_cos, rmin0, con_lin_auto, fine_or_dense_or_sparse, coef, ir, jseq, pa, jpa_buf, ip_buf, xi_buf, yi_buf, entin, Max_Iterations, too_close_point_tol1, i_new_point_last_saved, num_points, points, points1, i_new_segment_last_saved, i_new_boundent_last_saved, num_entities, entities, entities1, num_subregions, subregions, subregions1, ICC16__BOUNDARY_POINTS_TOO_CLOSE) = False Then
                            msg = "Unsuccessful return from introduce_new_data_1()\n in i_to_b(). Stop.\n"
                            Call messegef(msg)
                            ok = False
                            GoTo 3001
                        End If
                        If ICC16__BOUNDARY_POINTS_TOO_CLOSE = True Then
                            skip_iteration = skip_iteration + 1
                            If skip_iteration > local_max_replace_iter Then GoTo 30
                            intpoint_array(jpa_buf).intpoint(i).dist_min = 1.0E+40
                            GoTo 20
                        End If
                    End If
30:                 If UBound(intpoint_array) > 0 Then ReDim intpoint_array(0)

                    Call DisplayInformationByFormBySubregion2(smsg, num_points, points, num_entities, entities, num_subregions, subregions, subregions1, Nothing, ir, jseq)
                End If
            Next jseq
        Next ir

        ' check if internal sequences exist
        ok_internal_seq = False
        ' Stops at the first sequence still marked INTERNAL; either way the saved counters are
        ' written back at label 11.
        For ir = 1 To num_subregions
            nseq = subregions(ir).nseq
            For jseq = 1 To nseq
                If subregions1(ir).seq_arr(jseq).internal_or_boundary = modDataStructures.Type_Sequence_Connectivity.INTERNAL Then
                    ok_internal_seq = True
                    GoTo 11
                End If
            Next jseq
        Next ir

11:     i_new_point_last = i_new_point_last_saved
        i_new_segment_last = i_new_segment_last_saved
        i_new_boundent_last = i_new_boundent_last_saved

        ' check if internal sequences exist
        If ok_internal_seq = True Then
            ' While the working angle limit is above the required one, it is lowered by
            ' SMALL_ANGLE_STEP and the pass restarts at the compaction step, keeping the current
            ' tolerance.
            If small_angle_limit_cos > small_angle_limit_required Then
                small_angle_limit_cos = small_angle_limit_cos - SMALL_ANGLE_STEP
                GoTo 1000
            End If
            ' With internal sequences left, the completion message is skipped and control goes
            ' straight to the tolerance retry.
            unprocessed_sequences_remain = True
            ok = True
            GoTo 3000
        End If

555:    unprocessed_sequences_remain = False
        msg = " ... completed.\n"
        Call messegef(msg)
3000:   If too_close_point_tol_can_be_reduced = True Then
            ' When the caller allows it and sequences remain, the tolerance drops by 0.1 and
            ' everything from label 2000 runs again: a start of 1.5 is retried at 1.4, 1.3 and so
            ' on until it is no longer above 0.7, and a start of 0.7 is never reduced.
            If unprocessed_sequences_remain = True Then
                If too_close_point_tol1 > 0.7 Then
                    too_close_point_tol1 = too_close_point_tol1 - 0.1
                    GoTo 2000
                End If
            End If
        End If
3001:   i_to_b = ok
    End Function

End Module
