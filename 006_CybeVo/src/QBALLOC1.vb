''' <summary>
''' Sizes the work arrays for points, boundary entities, subregions and boundary loops before they
''' are filled, each function returning True on success. Capacities come from the input: each point
''' whose name starts with "T" adds room for extra entities, subregions and sequences. The global
''' limits max_entities and MAX_SUBREGIONS take the first computed need when they are zero. After
''' that, a larger entity need is rejected, while a larger subregion need grows subregions in place.
''' allocate_boundloops reads the loop node counts already stored in subregions2, so it runs after
''' allocate_subregions2 and after those nodes are filled.
''' </summary>
Module QBALLOC1
    Public Const GLUELOOP_COEF As Short = 25

    Function allocate_points1(ByRef points1() As Type_Point1) As Boolean
        ' Indices 0 to MAX_POINTS+1 exist, so 1-based loops up to MAX_POINTS stay in range.
        ReDim points1(MAX_POINTS + 1)
        allocate_points1 = True
    End Function

    Function allocate_entities1(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef entities1() As Type_Entity1, ByRef num_entities As Integer, ByRef subregions() As Type_Subregion, ByRef num_subregions As Integer, ByRef max_num_entities As Integer) As Boolean
        Dim num_entities2 As Integer
        Dim i_ent As Integer

        'alloc        Check = check number of all entities at the boundary + TERMINAL entities !!!!
        Dim num_term As Integer
        ' Capacity starts at twice the total sequence count over all subregions, added to the
        ' existing entities; nseq 3 and 2 with 10 entities gives 10 + 10 = 20.
        num_entities2 = 0
        For i_seq = 1 To num_subregions
            num_entities2 = num_entities2 + subregions(i_seq).nseq
        Next i_seq
        num_entities2 = num_entities2 * 2

        max_num_entities = num_entities + num_entities2

        ' Each point with a leading "T" reserves six more entities, so two such points raise 20 to
        ' 32.
        num_term = 0
        For i_point = 1 To num_points
            If Left(points(i_point).name, 1) = "T" Then
                num_term = num_term + 1
            End If
        Next i_point
        num_term = num_term * 6
        max_num_entities = max_num_entities + num_term

        ' A zero limit counts as unset, so the first computed need becomes the limit and the check
        ' below passes.
        If max_entities = 0 Then
            max_entities = max_num_entities
        End If
        If max_num_entities > max_entities Then
            messegef(" Increase MAX_ENTITIES in 'qb_drv.h' .")
            ' Assigning 0 to the Boolean result returns False without allocating anything.
            allocate_entities1 = 0
            Return allocate_entities1
        End If
        ReDim entities1(max_num_entities + 1)
        For i_ent = 1 To max_num_entities
            ' Every entity gets its own node array with indices 0 to 601.
            ReDim entities1(i_ent).nodes(601)
        Next i_ent

        allocate_entities1 = True
    End Function

    Function allocate_subregions1(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef num_subregions As Integer, ByRef max_num_subregions As Integer) As Boolean
        Dim i_sub, i_seq As Integer
        Dim num_term As Integer

        ' Each "T" point adds one subregion slot here and, further down, one extra sequence slot
        ' per subregion.
        num_term = 0
        For i_point = 1 To num_points
            If Left(points(i_point).name, 1) = "T" Then
                num_term = num_term + 1
            End If
        Next i_point
        max_num_subregions = num_subregions + num_term

        If MAX_SUBREGIONS = 0 Then
            MAX_SUBREGIONS = max_num_subregions
        End If

        ' Unlike the entity limit, a larger need grows subregions and its nested arrays with
        ' Preserve, which keeps the existing data.
        If max_num_subregions > MAX_SUBREGIONS Then
            MAX_SUBREGIONS = max_num_subregions
            ReDim Preserve subregions(MAX_SUBREGIONS)
            For i_sub = 0 To MAX_SUBREGIONS
                ReDim Preserve subregions(i_sub).ent_name(max_entities)
                ReDim Preserve subregions(i_sub).seq(MAX_SEQUENCES_PER_SUBREGION)
                For i_seq = 0 To MAX_SEQUENCES_PER_SUBREGION
                    ReDim Preserve subregions(i_sub).seq(i_seq).ent_s_name(MAX_ENTITIES_PER_SEQUENCE)
                Next i_seq
            Next i_sub
        End If

        ReDim subregions1(max_num_subregions + 1)
        For i_sub = 1 To max_num_subregions
            ReDim subregions1(i_sub).sub_ent.i_ent_name(MAX_ENTITIES_PER_BOUNDARY + 1)
            ReDim subregions1(i_sub).i_ccw_order(MAX_ENTITIES_PER_BOUNDARY + 1)

            ' Slots past the real subregions start with no sequences, so they hold only the
            ' num_term extra sequences.
            If i_sub > num_subregions Then
                subregions(i_sub).nseq = 0
            End If
            ' For example, nseq 3 with two "T" points allocates 5 sequences, each with its own
            ' index array.
            subregions1(i_sub).nseq_allocated = subregions(i_sub).nseq + num_term
            ReDim subregions1(i_sub).seq_arr(subregions1(i_sub).nseq_allocated + 1)
            For i_seq = 1 To subregions1(i_sub).nseq_allocated
                ReDim subregions1(i_sub).seq_arr(i_seq).i_ent_s(MAX_ENTITIES_PER_SEQUENCE + 1)
            Next i_seq
        Next i_sub

        allocate_subregions1 = True
    End Function

    Function allocate_subregions2(ByRef subregions2() As Type_Subregion2, ByRef num_subregions As Integer, ByRef num_subregs2_alloc As Integer) As Boolean
        Dim i_sub2 As Integer
        ' There are at least 100 slots, otherwise twice the subregion count: 30 subregions give
        ' 100 slots and 60 give 120.
        If num_subregions < 50 Then
            num_subregs2_alloc = 100
        Else
            num_subregs2_alloc = num_subregions * 2
        End If
        ReDim subregions2(num_subregs2_alloc + 1)

        For i_sub2 = 1 To num_subregs2_alloc
            subregions2(i_sub2).i_bound_nodes = 0
            ' Each slot gets fixed node buffers of 10002 entries, and its counts are reset to
            ' zero.
            ReDim subregions2(i_sub2).bound_nodes(10001)
            subregions2(i_sub2).i_loop_nodes = 0
            ReDim subregions2(i_sub2).loop_nodes(10001)
        Next i_sub2

        allocate_subregions2 = True
    End Function

    Function allocate_boundloops(ByRef num_subregions2 As Integer, ByRef subregions() As Type_Subregion,
                                 ByRef subregions2() As Type_Subregion2, ByRef boundloops() As Type_BoundLoop) As Boolean
        Dim max_nodes, max_loop_nodes, num_nodes As Integer
        Dim i_reg2, i_node As Integer

        ' Reserves GLUELOOP_COEF loops per subregion. The first num_subregions2 loops are copies
        ' of subregions2 and the rest are empty spares.
        ReDim boundloops(GLUELOOP_COEF * num_subregions2 + 1)

        max_loop_nodes = 0
        For i_reg2 = 1 To num_subregions2
            max_nodes = subregions2(i_reg2).i_loop_nodes
            If max_loop_nodes < max_nodes Then
                max_loop_nodes = max_nodes
            End If
            ' The buffer has ten entries more than the node count. The Preserve resizes the
            ' subregions2 buffer to the same length and keeps its nodes.
            ReDim boundloops(i_reg2).loop_nodes(max_nodes + 10)
            ReDim Preserve subregions2(i_reg2).loop_nodes(max_nodes + 10)
            num_nodes = max_nodes
            For i_node = 1 To num_nodes
                boundloops(i_reg2).loop_nodes(i_node) = subregions2(i_reg2).loop_nodes(i_node)
            Next i_node
            boundloops(i_reg2).ireg = subregions2(i_reg2).ireg
            ' The name and ref come from the parent subregion indexed by ireg.
            StrCpy(boundloops(i_reg2).subregion_name, subregions(subregions2(i_reg2).ireg).name)
            boundloops(i_reg2).ref = subregions(subregions2(i_reg2).ireg).ref
            boundloops(i_reg2).i_loop_nodes = max_nodes
        Next i_reg2

        ' Spare loops get buffers sized from the largest loop seen, so a largest loop of 40 nodes
        ' gives 50 entries.
        For i_reg2 = num_subregions2 + 1 To GLUELOOP_COEF * num_subregions2
            ReDim boundloops(i_reg2).loop_nodes(max_loop_nodes + 10)
        Next i_reg2
        allocate_boundloops = True
    End Function

    Sub free_points1(ByRef points1() As Type_Point1)
        ReDim points1(0)
    End Sub
    Sub free_entities1(ByRef entities1() As Type_Entity1, ByRef max_num_entities As Integer)
    End Sub
    Sub free_subregions1(ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef max_num_subregions As Integer)
    End Sub
    Sub free_subregions2(ByRef subregions2() As Type_Subregion2, ByRef num_subregs2_alloc As Integer)
    End Sub

    Sub free_boundloops(ByRef num_subregions2 As Integer, ByRef boundloops() As Type_BoundLoop)
    End Sub
End Module
