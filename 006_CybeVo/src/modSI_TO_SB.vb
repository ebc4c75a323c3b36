' Inserts new mesh points into the internal sequences of each subregion until none remain
' internal, loosening an angle limit and a distance coefficient when progress stalls. For each
' sequence, si_to_sb loads per-node data into a PointAdj array and lets helper routines fill one
' table of candidate intersections per node. It then picks the closest candidate over all nodes
' and hands it to introduce_new_data. Passes over all subregions repeat until no sequence is
' INTERNAL or a loop limit is reached. The counters for new points, segments and boundary entities
' are read from and written back to the ByRef parameters around each round.
Option Explicit On
Option Infer On

Module modSI_TO_SB


    ''' <summary>
    ''' Holds one candidate table per mesh node: 191 IntersectionPoint1 entries, indices 0 to 190,
    ''' of which the selection loop reads 0 to 179. Initialize must run before use, because the
    ''' VBFixedArray attribute alone allocates nothing.
    ''' </summary>
    Public Structure IntpointArray
        <VBFixedArray(191 - 1)> Dim intpoint() As IntersectionPoint1

        Public Sub Initialize()
            ReDim intpoint(191 - 1)
        End Sub
    End Structure


    ''' <summary>
    ''' The search starts at this angle in degrees. While sequences stay internal, it is lowered by
    ''' SMALL_ANGLE_STEP towards the caller's small_angle_limit_required.
    ''' </summary>
    Const SMALL_ANGLE_INITIAL As Double = 89.0#
    Const SMALL_ANGLE_STEP As Double = 10.0#
    Const small_angle_limit As Double = 30.0# 'in degrees
    Const MAX_FAULTY_CONS As Short = 5000

    ''' <summary>
    ''' si_to_sb does not read this module-level pa, because its local pa array of the same name
    ''' hides it.
    ''' </summary>
    Private pa() As PointAdj
    Private firstTime As Boolean

    ''' <summary>
    ''' Clears firstTime, which si_to_sb sets to True on every call.
    ''' </summary>
    Sub release_si_to_sb()

        firstTime = False
        Dim o(0) As Object

    End Sub

    ''' <summary>
    ''' Returns True at once when unprocessed_sequences_remain is False. Otherwise it leaves that
    ''' flag True if sequences are still internal when it stops, and sets it False once all are
    ''' processed. The result is False when a helper fails and no retry resets it.
    ''' </summary>
    Function si_to_sb(ByRef Max_Iterations As Integer, ByRef small_angle_limit_required As Double, ByRef fast_or_rigorous As Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer, _
      ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, _
      ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, _
      ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, _
      ByRef coef As Double, ByRef fine_or_dense_or_sparse As Type_Interior, ByRef con_lin_auto As Type_Step, _
     ByRef i_new_point_last As Integer, ByRef i_new_segment_last As Integer, ByRef i_new_boundent_last As Integer, _
     ByRef unprocessed_sequences_remain As Boolean) As Boolean

        Static OK_i_or_Fault As Boolean

        Static Iter As Integer
        Static Iter_limit As Integer
        Dim intpoint() As IntpointArray

        Static num_mesh_nodes As Integer
        Static num_mesh_nodesUpTo As Integer
        Static num_new_mesh_elements_From_this_Iteration As Integer
        Static total_num_new_mesh_elements As Integer

        Static subloc_dest As Integer
        Static seq_i As Integer
        Static num_ent As Integer
        Static num_seq As Integer
        Static ipoint As Integer
        Static iMesh As Integer
        Static min_dist As Double
        Static Min_Distance As Double

        Static ipoint_closest As Integer
        Static ipoint_remote As Integer

        Static i_bound_last As Integer

        Static Max_loop_count As Integer
        Static loop_count As Integer

        Static xmeshpoint As Double
        Static ymeshpoint As Double

        Static small_angle As Double

        Static iSeq As Integer
        Static iEnt_s_index As Integer

        Static coef_loc As Double
        Static coef_init As Boolean
        Static point_out_or_in As Integer
        Static bouncount As Boolean
        Static i As Integer
        Dim seq_info As String

        ' Entries 1 to 2*MAX_ENTITIES_PER_SEQUENCE+10 are initialized; slot 0 is not.
        Dim pa(2 * MAX_ENTITIES_PER_SEQUENCE + 10) As PointAdj

        firstTime = True
        For subloc_dest = 1 To 2 * MAX_ENTITIES_PER_SEQUENCE + 10
            pa(subloc_dest).Initialize()
        Next subloc_dest

        If Not unprocessed_sequences_remain Then
            si_to_sb = True
            Return si_to_sb
        End If
        OK_i_or_Fault = True 'TRUE if OK

        ReDim intpoint(0)

        ' The coefficient is 1.5 only for a single-iteration, constant-step, rigorous run. That is
        ' also the only start from which the retry at StopBandSfailed can lower it, since 0.7
        ' never exceeds 0.7.
        If Max_Iterations < 2 And con_lin_auto = Type_Step.CONSTANT_STEP And fast_or_rigorous = Type_Speed_Option.RIGOROUS Then
            coef_loc = 1.5
        Else
            coef_loc = 0.7
        End If

        Do
            ' Each round restarts at 89 degrees, or goes straight to the required angle for FAST,
            ' so FAST runs never loosen the angle.
            small_angle = SMALL_ANGLE_INITIAL
            If fast_or_rigorous = Type_Speed_Option.FAST Then small_angle = small_angle_limit_required

            ' Working counters are reloaded from the ByRef parameters, which are written back only
            ' after the pass loop ends. A restarted round therefore continues from the last
            ' written values.
            total_num_new_mesh_elements = i_new_point_last
            num_new_mesh_elements_From_this_Iteration = i_new_segment_last
            num_mesh_nodesUpTo = i_new_boundent_last
            Max_loop_count = 0
            For subloc_dest = 1 To num_subregions
                Max_loop_count = Max_loop_count + subregions(subloc_dest).nseq
            Next
            ' Allows twice as many passes as there are sequences overall. With 3 subregions of 2
            ' sequences each, loop_count can reach 13 before the pass loop stops.
            Max_loop_count = 2 * Max_loop_count

            Do
                loop_count = 0
                Do
                    loop_count = loop_count + 1
                    For subloc_dest = 1 To num_subregions
                        num_seq = subregions(subloc_dest).nseq
                        If num_seq = 0 Then
                            DisplayInformationByFormBySubregion2("Loop No" & Str$(loop_count) & "Regions (" & Str$(subloc_dest) & "/" & Str$(num_subregions) & ")" & _
                                                                " - Seqs ()", num_points, points, num_entities, entities, num_subregions, subregions, subregions1,
                                                                Nothing, subloc_dest, 0)
                        End If
                        For seq_i = 1 To num_seq
                            ' Sequences already marked BOUNDARY are skipped, and each other
                            ' sequence gets at most one insertion per pass.
                            If (subregions1(subloc_dest).seq_arr(seq_i).internal_or_boundary) <> Type_Sequence_Connectivity.BOUNDARY Then
                                seq_info = "Loop No" & Str$(loop_count) & "Regions (" & Str$(subloc_dest) & "/" & Str$(num_subregions) & ")" & _
                                           " - Seqs (" & Str$(seq_i) & "/" & Str$(num_seq) & ")"
                                DisplayInformationByFormBySubregion2(seq_info, num_points, points, num_entities, entities, num_subregions, subregions, subregions1,
                                                                Nothing, subloc_dest, seq_i)
                                num_ent = subregions(subloc_dest).seq(seq_i).num_ent_in_seq
                                num_mesh_nodes = 0
                                If Not filling_pa_array(subloc_dest, seq_i, num_ent, entities1, subregions1, num_mesh_nodes, pa) Then
                                    messegef(" Error '1' in si_to_sb(). Stop.\n")
                                    OK_i_or_Fault = False
                                    GoTo StopBandSfailed
                                End If

                                ' Tables left from the previous sequence are dropped before tables
                                ' sized for this sequence's nodes are created. Entry
                                ' num_mesh_nodes+1 is allocated and initialized but is not scanned
                                ' below.
                                If UBound(intpoint) > 0 Then
                                    Erase intpoint
                                    ReDim intpoint(0)
                                End If

                                ReDim intpoint(num_mesh_nodes + 1)

                                For iMesh = 1 To num_mesh_nodes + 1
                                    intpoint(iMesh).Initialize()
                                Next iMesh

                                For iMesh = 1 To num_mesh_nodes
                                    pa(iMesh).xb = 1.0E+32 'start_point.x
                                    pa(iMesh).yb = 1.0E+32 'start_point.y

                                    If Not find_most_remote_point(subloc_dest, seq_i, iMesh, num_seq, points, entities1, subregions, subregions1, pa, min_dist, ipoint_remote) Then
                                        messegef(" Error '1a' in sb_to_si(). Stop.\n")
                                        OK_i_or_Fault = False
                                        GoTo StopBandSfailed
                                    End If
                                    ' The distance from find_most_remote_point is widened by 10%
                                    ' before the trial segments are built from it.
                                    min_dist = min_dist * 1.1

                                    build_trial_segments(con_lin_auto, subloc_dest, seq_i, iMesh, min_dist, num_seq, _
                                            points, entities, entities1, subregions, subregions1, pa, intpoint(iMesh).intpoint)


                                    ' The processing steps run in the order 2, 1, 4, 3 on the same
                                    ' table, and only processing_2 can abort the sequence.
                                    If Not processing_2(small_angle, subloc_dest, iMesh, pa, points, entities, entities1, subregions1, intpoint(iMesh).intpoint) Then
                                        OK_i_or_Fault = False
                                        GoTo StopBandSfailed
                                    End If
                                    processing_1(small_angle, subloc_dest, iMesh, pa, intpoint(iMesh).intpoint, points, entities1, subregions1)

                                    processing_4(fast_or_rigorous, first_or_second_call__i_to_b, subloc_dest, iMesh, intpoint(iMesh).intpoint, pa, points, entities, entities1, subregions, subregions1, coef_loc)
                                    processing_3(fast_or_rigorous, first_or_second_call__i_to_b, subloc_dest, iMesh, intpoint(iMesh).intpoint, pa, points, entities, entities1, subregions, subregions1, coef_loc)

                                Next iMesh

                                ' Up to 180 discarded candidates per node are allowed before the
                                ' whole function ends; 4 nodes give 720.
                                Iter_limit = num_mesh_nodes * 180
                                Iter = 0
GoAgainAndCutBack:
                                Min_Distance = 3.0E+34

                                ' Each node's best candidate is its lowest dist_min among entries
                                ' 0 to 179, and a tie keeps the earlier index. The minimum over
                                ' all nodes then fixes the insertion point, its sequence, entity,
                                ' node and side. Because a candidate must beat the starting
                                ' 3.0E+34, entries set to 1.0E+40 are never picked.
                                For iMesh = 1 To num_mesh_nodes
                                    ipoint = 0
                                    Static dist_min As Double
                                    dist_min = intpoint(iMesh).intpoint(0).dist_min
                                    For i = 1 To 179
                                        If intpoint(iMesh).intpoint(i).dist_min < dist_min Then
                                            ipoint = i
                                            dist_min = intpoint(iMesh).intpoint(i).dist_min
                                        End If
                                    Next

                                    If intpoint(iMesh).intpoint(ipoint).dist_min <= 4.0E+34 Then
                                        If intpoint(iMesh).intpoint(ipoint).dist_min < Min_Distance Then
                                            Min_Distance = intpoint(iMesh).intpoint(ipoint).dist_min
                                            iSeq = intpoint(iMesh).intpoint(ipoint).iseq
                                            iEnt_s_index = Math.Abs(subregions1(subloc_dest).seq_arr(iSeq).i_ent_s(intpoint(iMesh).intpoint(ipoint).kEnt))
                                            xmeshpoint = intpoint(iMesh).intpoint(ipoint).x
                                            ymeshpoint = intpoint(iMesh).intpoint(ipoint).y
                                            point_out_or_in = pa(iMesh).ip
                                            i_bound_last = iMesh
                                            ipoint_closest = ipoint
                                        End If
                                    End If
                                Next iMesh


                                ipoint = ipoint_closest
                                ' If Min_Distance is still above 2.5E+34, no node had a usable
                                ' candidate, and the sequence is left unchanged for this pass.
                                If Min_Distance > 2.5E+34 Then

                                    unprocessed_sequences_remain = True
                                    GoTo SequenceCutBackDone
                                End If
                                ' Candidates whose dist_min is exactly 1.0E+31 or 1.0E+32 are not
                                ' inserted. The entry is set to 1.0E+40 and the search repeats
                                ' without it, and this does not count towards Iter.
                                If intpoint(i_bound_last).intpoint(ipoint).dist_min = 1.0E+31 Or intpoint(i_bound_last).intpoint(ipoint).dist_min = 1.0E+32 Then
                                    coef_init = True
                                    intpoint(i_bound_last).intpoint(ipoint).dist_min = 1.0E+40
                                    GoTo GoAgainAndCutBack
                                Else
                                    coef_init = False

                                    ' A failed insertion ends the function with False and skips
                                    ' any retry.
                                    If Not introduce_new_data(fast_or_rigorous, first_or_second_call__i_to_b, small_angle, Min_Distance, con_lin_auto, fine_or_dense_or_sparse, coef, subloc_dest, seq_i, pa, i_bound_last, point_out_or_in, _
                                                     xmeshpoint, ymeshpoint, iEnt_s_index, iSeq, coef_loc, total_num_new_mesh_elements, _
                                                     num_points, points, points1, num_new_mesh_elements_From_this_Iteration, num_mesh_nodesUpTo, num_entities, entities, _
                                                     entities1, num_subregions, subregions, subregions1, coef_init) Then

                                        messegef("Unsuccessful return from introduce_new_data_1()\n in si_to_sb(). Stop.\n")
                                        OK_i_or_Fault = False
                                        GoTo Finished_i_b
                                    End If

                                    ' coef_init was set False just before the call, so this branch
                                    ' runs only if introduce_new_data set it. The candidate is
                                    ' then discarded, Iter grows and the next closest is tried.
                                    ' Once Iter exceeds Iter_limit, the whole function ends with
                                    ' the current result.
                                    If coef_init Then
                                        Iter = Iter + 1
                                        If Iter > Iter_limit Then GoTo Finished_i_b
                                        intpoint(i_bound_last).intpoint(ipoint).dist_min = 1.0E+40 'next point from intpoint(iMesh).intpoint(ipoint)
                                        GoTo GoAgainAndCutBack
                                    End If
                                End If
SequenceCutBackDone:

                                ' After one insertion, or none found, the tables are freed and the
                                ' display is refreshed before the next sequence.
                                If UBound(intpoint) > 0 Then
                                    Erase intpoint
                                    ReDim intpoint(0)
                                End If
                                DisplayInformationByFormBySubregion2(seq_info, num_points, points, num_entities, entities, num_subregions, subregions, subregions1,
                                                                Nothing, subloc_dest, seq_i)
                            End If
                        Next seq_i
                    Next subloc_dest

                    ' bouncount records whether any sequence is still INTERNAL, and the first one
                    ' found ends the scan.
                    bouncount = False
                    For subloc_dest = 1 To num_subregions
                        num_seq = subregions(subloc_dest).nseq
                        For seq_i = 1 To num_seq
                            If subregions1(subloc_dest).seq_arr(seq_i).internal_or_boundary = Type_Sequence_Connectivity.INTERNAL Then
                                bouncount = True
                                GoTo BoundaryCheckDone
                            End If
                        Next
                    Next
BoundaryCheckDone:
                Loop While bouncount And loop_count <= Max_loop_count
                i_new_point_last = total_num_new_mesh_elements
                i_new_segment_last = num_new_mesh_elements_From_this_Iteration
                i_new_boundent_last = num_mesh_nodesUpTo
                ' If sequences are still internal, the angle drops by SMALL_ANGLE_STEP and the
                ' pass loop restarts. From 89 with a required 30, this tries 79, 69, 59, 49, 39
                ' and 29, because 39 still exceeds 30. Once the angle is at or below the required
                ' value, the round ends with sequences left.
                If bouncount Then
                    If small_angle > small_angle_limit_required Then
                        small_angle = small_angle - SMALL_ANGLE_STEP
                        Continue Do
                    Else
                        unprocessed_sequences_remain = True
                        OK_i_or_Fault = True
                        GoTo StopBandSfailed
                    End If
                Else
                    unprocessed_sequences_remain = False
                    messegef(" ... completed.\n")
                    Exit Do
                End If
            Loop
StopBandSfailed:
            ' A round that ends with sequences left is retried with coef_loc lowered by 0.1 and
            ' the result flag reset to True, as long as coef_loc is above 0.7. This includes a
            ' round reached after a helper failure.
            If unprocessed_sequences_remain And coef_loc > 0.7 Then
                coef_loc = coef_loc - 0.1
                OK_i_or_Fault = True
                GoTo Rigorous_Speed_Option
            Else
                GoTo Finished_i_b
            End If
Rigorous_Speed_Option:
        Loop
Finished_i_b:

        ' Every exit after the early return passes through here, so the candidate tables are
        ' released.
        If UBound(intpoint) > 0 Then
            Erase intpoint
            ReDim intpoint(0)
        End If

        si_to_sb = OK_i_or_Fault

    End Function

End Module
