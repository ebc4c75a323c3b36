Imports System.Math
''' <summary>
''' Keeps region templates in step when a connector and a new point entity are inserted. Each
''' subregion keeps an entity list with a signed counter-clockwise order and a list of named
''' sequences.
''' </summary>
Module modT_US
    'REF_LOWEST_LIMIT -- coefficient of the reference of the subregion made during update subregions
    'based on the proximity = minimum subrefinement. 5 10 would b lower limit for rect if Dist_T_Min/50 would b taken in center.
    Private Const REF_LOWEST_LIMIT As Double = 0.2

    ''' <summary>
    ''' Scratch copy of one subregion's i_ccw_order, taken before that order is rewritten in place.
    ''' </summary>
    Private ibuffer() As Integer
    ''' <summary>
    ''' Becomes True once ibuffer is allocated. This flag is private to this module, so
    ''' release_update_subregions_on does not reset it.
    ''' </summary>
    Private firstTime As Boolean

    'On input k_dist_min_add = 0 if to be found
    'k_dist_min_add is mind at boundaries and points in subregions will still be rejected by that pont
    ' but except that now k_dist_min_add can be accepted as Generator or seed.

    Public Function update_subregions(ByRef t_subregion_name As String, ByRef i As Integer, ByRef k_dist_min As Integer, ByRef k_dist_min_add As Integer, ByRef k_connector As Integer, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean
        ' Returns False on any rejected input. Static locals keep their values between calls, so
        ' each one is assigned before it is read. t_us_rows has indices 0..3, and only 1 and 2 are
        ' reset per call.
        Static t_us_rows(3) As Integer
        Static js As Integer, jsub As Integer, jr As Integer, jr3 As Integer, kr As Integer, kr3 As Integer, kr4 As Integer, irow As Integer, n_rows As Integer
        Static infos As String
        Static Is_Valid_Geometry As Boolean

        Dim j As Integer, tnt_row As Integer
        Dim jrow As Integer, k As Integer

        If (Not firstTime) Then
            ' ibuffer takes irow-1 entries from one subregion, so a subregion's entity count must
            ' stay within MAX_ENTITIES_PER_BOUNDARY + 10.
            ReDim ibuffer(MAX_ENTITIES_PER_BOUNDARY + 10)
            firstTime = True
        End If

        Is_Valid_Geometry = True

        'Make sure that entity names are scrupulously checked !!!

        For jr3 = 1 To num_points
            ' Every point needs a non-empty name. One nameless point rejects the whole update
            ' before anything is modified.
            If (strLen(points(jr3).name) < 1) Then
                Is_Valid_Geometry = False
                GoTo LRet
            End If
        Next jr3

        'check whether it is possible to update the subregion that is being done now.
        'that is in the t-subregion 
        For js = 1 To num_subregions
            ' strcmp returning False is treated as a name match. If no subregion matches, js ends
            ' at num_subregions + 1 and the call is rejected.
            If strcmp(t_subregion_name, subregions(js).name) = False Then Exit For
        Next js
        If js > num_subregions Then
            Is_Valid_Geometry = False
            GoTo LRet
        End If

        ' A connector index of 0 is always rejected, even when k_dist_min_add is also 0.
        If k_connector = 0 Then
            Is_Valid_Geometry = False
            GoTo LRet
        Else

            ' With no added entity, all work is handed to process_k_dist_min_add_equals_0 and none
            ' of the code below runs.
            If k_dist_min_add = 0 Then

                If (process_k_dist_min_add_equals_0(k_dist_min, k_connector, t_subregion_name, entities, num_subregions, subregions, subregions1) = True) Then
                    Is_Valid_Geometry = True
                Else
                    Is_Valid_Geometry = False
                End If
                GoTo LRet
            End If

        End If
            '-- n_rows counts the boundaries containing the entity k_dist_min
            '   t_us_rows(j) are the rows of the entity k_dist_min at the boundary jsub


            n_rows = 0


            t_us_rows(1) = 0
            t_us_rows(2) = 0

            ' Every entry that matches k_dist_min's name, in any subregion, counts as one row.
            ' Each match appends k_dist_min_add to that subregion and rewrites its ccw order.
            For jsub = 1 To num_subregions
                jr3 = subregions(jsub).num_ent_in_reg

                ' jr3 is reused inside this loop, but the For bound was fixed on entry. The entry
                ' appended during this pass is therefore never visited.
                For kr3 = 1 To jr3
                    If strcmp(subregions(jsub).ent_name(kr3), CStr(entities(k_dist_min).name)) = False Then
                        n_rows = n_rows + 1

                        If n_rows <= UBound(t_us_rows) Then
                            t_us_rows(n_rows) = jsub
                        End If


                        ' ref is only ever raised to the floor, never lowered. For example, 0.05
                        ' becomes 0.2 and 0.5 stays 0.5.
                        If subregions(jsub).ref < REF_LOWEST_LIMIT Then 'make sure that t-subregion jsub is included in the t-subrmf
                            subregions(jsub).ref = REF_LOWEST_LIMIT
                        End If

                        subregions(jsub).num_ent_in_reg = subregions(jsub).num_ent_in_reg + 1
                        subregions(jsub).CheckMemoryEnt()
                        ' Grows ent_name if CheckMemoryEnt left it shorter than the new count,
                        ' keeping existing names.
                        If UBound(subregions(jsub).ent_name) < subregions(jsub).num_ent_in_reg Then
                            ReDim Preserve subregions(jsub).ent_name(subregions(jsub).num_ent_in_reg)
                        End If

                        StrCpy(subregions(jsub).ent_name(subregions(jsub).num_ent_in_reg), entities(k_dist_min_add).name)
                        subregions1(jsub).sub_ent.i_ent_name(subregions(jsub).num_ent_in_reg) = k_dist_min_add
                        irow = subregions(jsub).num_ent_in_reg

                        ' The old order has irow-1 entries. It is copied out first because the
                        ' loop below overwrites i_ccw_order while still reading the old entries.
                        k = irow - 1
                        For jr = 1 To k
                            ibuffer(jr) = subregions1(jsub).i_ccw_order(jr)
                        Next jr

                        kr = 0
                        k = irow - 1

                        ' A positive k_dist_min gets k_dist_min_add placed after it. A negative
                        ' one gets -k_dist_min_add placed before it. With k_dist_min=7 and add=9,
                        ' [3,-7,5] becomes [3,-9,-7,5], and [3,7,5] becomes [3,7,9,5].
                        For kr4 = 1 To k
                            jr3 = ibuffer(kr4)
                            If Math.Abs(jr3) <> k_dist_min Then
                                kr = kr + 1
                                subregions1(jsub).i_ccw_order(kr) = ibuffer(kr4)
                            Else
                                If jr3 > 0 Then
                                    kr = kr + 1
                                    subregions1(jsub).i_ccw_order(kr) = jr3
                                    kr = kr + 1

                                    subregions1(jsub).i_ccw_order(kr) = k_dist_min_add
                                Else
                                    kr = kr + 1
                                    subregions1(jsub).i_ccw_order(kr) = -k_dist_min_add
                                    kr = kr + 1

                                    subregions1(jsub).i_ccw_order(kr) = jr3
                                End If
                            End If
                        Next kr4
                    End If

                Next kr3
            Next jsub

            ' n_rows is the number of entity-list matches found above, and it decides where the
            ' connector goes.
            Select Case n_rows
                '!!
                '           --This is the case when the boundary is not to be updated because
                '             the inserted point is internal to the subregion.
                '          

                Case 0
                    ' k_dist_min lies in no entity list, so only a sequence of the t-subregion js
                    ' is extended.
                    If (sequence_only(js, k_dist_min, k_dist_min_add, k_connector, entities, subregions, subregions1) = True) Then  '!!
                        GoTo LRet
                    Else
                        Is_Valid_Geometry = False
                        GoTo LRet
                    End If

                Case 1

                    '           --Insert 2 entities into the subregion template and expand the
                    '             subregion if this happens to be t - subregion.

                    tnt_row = t_us_rows(1)


                    ' The single match is the t-subregion itself, so the connector opens a new
                    ' one-entity sequence there.
                    If js = tnt_row Then 'expand the t-subregion
                        'make sure that t-subregion js is included in the t-subrmf
                        If subregions(js).ref < REF_LOWEST_LIMIT Then
                            subregions(js).ref = REF_LOWEST_LIMIT
                        End If

                        subregions(js).nseq = subregions(js).nseq + 1

                        subregions(js).CheckMemorySeq()
                        If UBound(subregions(js).seq) < subregions(js).nseq Then
                            ReDim Preserve subregions(js).seq(subregions(js).nseq)
                        End If

                        subregions(js).seq(subregions(js).nseq).num_ent_in_seq = 1 'on the set point
                        subregions(js).seq(subregions(js).nseq).CheckMemory()
                        ReDim Preserve subregions(js).seq(subregions(js).nseq).ent_s_name(subregions(js).seq(subregions(js).nseq).num_ent_in_seq)
                        subregions(js).seq(subregions(js).nseq).ent_s_name(1) = CStr(entities(k_connector).name)
                        subregions1(js).seq_arr(subregions(js).nseq).i_ent_s(1) = k_connector

                        infos = CStr(entities(k_connector).name)
                        If strLen(infos) > 0 Then
                            ' The sequence name is the connector name with its first character
                            ' replaced by S. For example, "C12" gives "S12", "C" gives "S", and an
                            ' empty name gives "S".
                            infos = "S" + Right(infos, strLen(infos) - 1)
                        Else
                            infos = "S"
                        End If

                        subregions(js).seq(subregions(js).nseq).name = infos

                        For jrow = 1 To num_subregions 'Attach k_dist_min_add to the seq. containing k_dist_min
                            jr3 = subregions(jrow).nseq
                            For kr3 = 1 To jr3
                                kr = subregions(jrow).seq(kr3).num_ent_in_seq
                                For jr = 1 To kr
                                    If strcmp(subregions(jrow).seq(kr3).ent_s_name(jr), entities(k_dist_min).name) = False Then
                                        subregions(jrow).seq(kr3).num_ent_in_seq = subregions(jrow).seq(kr3).num_ent_in_seq + 1
                                        subregions(jrow).seq(kr3).CheckMemory()
                                        kr = subregions(jrow).seq(kr3).num_ent_in_seq
                                        If kr > UBound(subregions(jrow).seq(kr3).ent_s_name) Then
                                            ReDim Preserve subregions(jrow).seq(kr3).ent_s_name(kr)
                                        End If
                                        StrCpy(subregions(jrow).seq(kr3).ent_s_name(kr), entities(k_dist_min_add).name)
                                        subregions1(jrow).seq_arr(kr3).i_ent_s(kr) = k_dist_min_add
                                        GoTo LRet
                                    End If
                                Next jr
                            Next kr3
                        Next jrow
                        GoTo LRet
                    Else 'tnt_row<>js
                        'Find whether the updated t-boundary lies in a t-subregion
                        'Insert the entities if so in t-subregion which the present update concerns
                        'i.e. into the seq. containing k_connecto > k_dist_min_add
                        For j = 1 To num_subregions
                            ' This repeats the search that set js, so it finds the same subregion.
                            If strcmp(t_subregion_name, subregions(j).name) = False Then Exit For
                        Next j


                        If j > num_subregions Then
                            messegef(" Internal error in t_us.c \n  (No subregion to which T-point(i) belons found.)\n")
                            Is_Valid_Geometry = False
                            GoTo LRet
                        End If

                        If subregions(j).ref < REF_LOWEST_LIMIT Then
                            subregions(j).ref = REF_LOWEST_LIMIT
                        End If

                        ' The connector and then k_dist_min_add are appended to the first sequence
                        ' holding k_dist_min. Later sequences are left alone.
                        jr3 = subregions(j).nseq
                        For kr3 = 1 To jr3
                            kr = subregions(j).seq(kr3).num_ent_in_seq
                            For jr = 1 To kr
                                If strcmp(subregions(j).seq(kr3).ent_s_name(jr), entities(k_dist_min).name) = False Then
                                    subregions(j).seq(kr3).num_ent_in_seq = subregions(j).seq(kr3).num_ent_in_seq + 1
                                    subregions(j).seq(kr3).CheckMemory()
                                    jrow = subregions(j).seq(kr3).num_ent_in_seq
                                    StrCpy(subregions(j).seq(kr3).ent_s_name(jrow), entities(k_connector).name)
                                    subregions1(j).seq_arr(kr3).i_ent_s(jrow) = k_connector
                                    subregions(j).seq(kr3).num_ent_in_seq = subregions(j).seq(kr3).num_ent_in_seq + 1
                                    subregions(j).seq(kr3).CheckMemory()
                                    jrow = subregions(j).seq(kr3).num_ent_in_seq
                                    StrCpy(subregions(j).seq(kr3).ent_s_name(jrow), entities(k_dist_min_add).name)

                                    subregions1(j).seq_arr(kr3).i_ent_s(jrow) = k_dist_min_add


                                    GoTo LRet
                                End If
                            Next jr
                        Next kr3

                        ' If no sequence holds k_dist_min, nothing is inserted and the call still
                        ' returns True.
                        GoTo LRet
                    End If 'js=tnt_subregion

                Case 2
                    '           --At not more than 2 boundaries path inserted as separate sequence.
                    If subregions(js).ref < REF_LOWEST_LIMIT Then
                        subregions(js).ref = REF_LOWEST_LIMIT
                    End If

                    ' Two matches: the connector is added as a separate one-entity sequence in js,
                    ' named as in case 1.
                    subregions(js).nseq = subregions(js).nseq + 1
                    subregions(js).CheckMemorySeq()
                    If UBound(subregions(js).seq) < subregions(js).nseq Then
                        ReDim Preserve subregions(js).seq(subregions(js).nseq)
                    End If
                    subregions(js).seq(subregions(js).nseq).num_ent_in_seq = 1
                    subregions(js).seq(subregions(js).nseq).CheckMemory()
                    StrCpy(subregions(js).seq(subregions(js).nseq).ent_s_name(1), entities(k_connector).name)
                    subregions1(js).seq_arr(subregions(js).nseq).i_ent_s(1) = k_connector

                    infos = CStr(entities(k_connector).name)
                    If strLen(infos) > 0 Then
                        infos = "S" + Right(infos, strLen(infos) - 1)
                    Else
                        infos = "S"
                    End If

                    subregions(js).seq(subregions(js).nseq).name = infos
                    GoTo LRet

                Case Else
                    ' Any count above 2 is rejected.
                    messegef("Internal error in t_us.c (num_js_reg_bound>2 or <0)\n")
                    Is_Valid_Geometry = False
                    GoTo LRet

            End Select

LRet:
        update_subregions = Is_Valid_Geometry
    End Function

    '- This case (k_dist_min_add=0 is concerned with copy and refine of connector k
    'The follwoing entites will be created:
    'te1 with a start point an end point of the point with the distance <> 0 from *k. This point will be k_dist_min
    '<comes from entities.nearest_index_neighbor>
    'Connector k itself. 
    'There are 2 sequences: with *k before te1 te1 with u 2 ents and that with te1,copy of k

    Public Function process_k_dist_min_add_equals_0(ByRef k_dist_min As Integer, ByRef k_connector As Integer, ByRef t_subregion_name As String, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean
        ' Used when k_dist_min_add is 0. If k_dist_min is in the t-subregion's entity list, a new
        ' connector sequence is opened. Otherwise the connector is appended to the sequence
        ' holding k_dist_min. If neither applies, the result is False. Static locals persist
        ' across calls.
        Static entity_name_connector As String
        Static jrow As Integer, kr3 As Integer, jr As Integer, jr4 As Integer
        Static Is_Valid_Geometry As Boolean
        Dim jr3 As Integer, kr As Integer

        Is_Valid_Geometry = True
 
        ' Only subregions named t_subregion_name are searched in both passes.
        For jrow = 1 To num_subregions
            If strcmp(t_subregion_name, subregions(jrow).name) = False Then
                jr3 = subregions(jrow).num_ent_in_reg
                For kr3 = 1 To jr3
                    If strcmp(subregions(jrow).ent_name(kr3), CStr(entities(k_dist_min).name)) = False Then
                        'If it is the first connector
                        ' insert to the template the entity with k_connector

                        subregions(jrow).nseq = subregions(jrow).nseq + 1
                        subregions(jrow).CheckMemorySeq()
                        subregions(jrow).seq(subregions(jrow).nseq).num_ent_in_seq = 1
                        subregions(jrow).seq(subregions(jrow).nseq).CheckMemory()


                        StrCpy(subregions(jrow).seq(subregions(jrow).nseq).ent_s_name(1), entities(k_connector).name)

                        subregions1(jrow).seq_arr(subregions(jrow).nseq).i_ent_s(1) = k_connector

                        StrCpy(entity_name_connector, entities(k_connector).name)
                        If strLen(entity_name_connector) > 0 Then
                            entity_name_connector = "S" + Right(entity_name_connector, strLen(entity_name_connector) - 1)
                        Else
                            entity_name_connector = "S"
                        End If

                        StrCpy(subregions(jrow).seq(subregions(jrow).nseq).name, entity_name_connector)


                        ' Only the first matching entity creates a sequence, and the second pass
                        ' is then skipped.
                        GoTo LRet  'Break Exit For Found=true
                    End If
                Next kr3
            End If
        Next jrow
        '/* We go here if no entity with distance <> 0 from k_connector  */
        '/* A1  If k_dist_min_add=0 and k_dist_min allready occures in templtes (therefore, in a boundary)
        '-  it is enough to update templates only since new distances k_dist_min have been found.
        ' */
        '*   To avoid errors when there are no boundaries containing k_dist_min (may happen for
        '    newly formed points.  */
        For jrow = 1 To num_subregions
            ' Reached only when no t-subregion lists k_dist_min among its entities.
            If strcmp(t_subregion_name, subregions(jrow).name) = False Then
                jr3 = subregions(jrow).nseq
                For kr3 = 1 To jr3
                    kr = subregions(jrow).seq(kr3).num_ent_in_seq
                    For jr = 1 To kr
                        If strcmp(subregions(jrow).seq(kr3).ent_s_name(jr), entities(k_dist_min).name) = False Then
                            subregions(jrow).seq(kr3).num_ent_in_seq = subregions(jrow).seq(kr3).num_ent_in_seq + 1
                            subregions(jrow).seq(kr3).CheckMemory()

                            jr4 = subregions(jrow).seq(kr3).num_ent_in_seq
                            ' Grows ent_s_name if CheckMemory did not leave room for the new
                            ' count.
                            If jr4 > UBound(subregions(jrow).seq(kr3).ent_s_name) Then

                                ReDim Preserve subregions(jrow).seq(kr3).ent_s_name(jr4)
                            End If

                            StrCpy(subregions(jrow).seq(kr3).ent_s_name(jr4), entities(k_connector).name)

                            subregions1(jrow).seq_arr(kr3).i_ent_s(jr4) = k_connector
                            GoTo LRet  'Break Exit For Found=true
                        End If
                    Next jr
                Next kr3
            End If
        Next jrow


        ' k_dist_min was found in neither the entity lists nor the sequences of the t-subregion.
        messegef("  BUG_sugested_99k_min_add.  k_dist_min's entity is set on the boundary. Reconstruct the subregion. Ref. manual item 4.4.1 " + vbLf)
        Is_Valid_Geometry = False

LRet:
        process_k_dist_min_add_equals_0 = Is_Valid_Geometry
    End Function

    ''' <summary>
    ''' Appends the connector and then k_dist_min_add to the first sequence of subregion js holding
    ''' k_dist_min. Returns False with a message if none does.
    ''' </summary>
    Public Function sequence_only(ByRef js As Integer, ByRef k_dist_min As Integer, ByRef k_dist_min_add As Integer, ByRef k_connector As Integer, ByRef entities() As Type_Entity, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean
        Dim infos As String
        Static kr3 As Integer, kr As Integer, jr3 As Integer
        Static Is_Valid_Geometry As Boolean
        Is_Valid_Geometry = True
        ' ref is raised even when no sequence matches and the call fails.
        If subregions(js).ref < REF_LOWEST_LIMIT Then 'make sure that t-subregion js is included in the t-subrmf
            subregions(js).ref = REF_LOWEST_LIMIT
        End If

        For kr3 = 1 To subregions(js).nseq
            For kr = 1 To subregions(js).seq(kr3).num_ent_in_seq
                If strcmp(subregions(js).seq(kr3).ent_s_name(kr), entities(k_dist_min).name) = False Then

                    subregions(js).seq(kr3).num_ent_in_seq = subregions(js).seq(kr3).num_ent_in_seq + 1
                    subregions(js).seq(kr3).CheckMemory()


                    jr3 = subregions(js).seq(kr3).num_ent_in_seq

                    StrCpy(subregions(js).seq(kr3).ent_s_name(jr3), entities(k_connector).name)

                    subregions1(js).seq_arr(kr3).i_ent_s(jr3) = k_connector

                    subregions(js).seq(kr3).num_ent_in_seq = subregions(js).seq(kr3).num_ent_in_seq + 1
                    subregions(js).seq(kr3).CheckMemory()
                    jr3 = subregions(js).seq(kr3).num_ent_in_seq
                    StrCpy(subregions(js).seq(kr3).ent_s_name(jr3), entities(k_dist_min_add).name)

                    subregions1(js).seq_arr(kr3).i_ent_s(jr3) = k_dist_min_add
                    GoTo LRet 'Break Exit For Found=true
                End If


            Next kr
        Next kr3

        infos = " The internal k_dist_min was not updated. Reconstruct the subregion. Ref. manual item 4.4.1." + vbLf
        messegef(infos)
        Is_Valid_Geometry = False

LRet:
        Sequence_only = Is_Valid_Geometry
    End Function
End Module
