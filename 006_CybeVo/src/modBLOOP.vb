''' <summary>
''' Traces, for each subregion, closed boundary loops by walking from entity to entity and appending
''' the mesh node numbers met along the way to subregions2, one record per loop. A signed entity
''' index gives the direction of travel: positive walks from start point to end point with nodes in
''' stored order, negative walks the other way with nodes reversed. At each corner point the walk
''' takes the touching entity with the smallest d_angle. When the current entity is in the
''' subregion's ccw order, the next entity in that order is tried first, and the engaged flags mark
''' ccw entries that already began or joined a loop. A loop closes when the walk returns to its
''' starting entity, and new loops start from the first unengaged ccw entry until none remain. It
''' returns False through messegef when an entity index is zero or a loop exceeds the node limits.
''' </summary>
Module modBLOOP
    ''' <summary>
    ''' Message shown by every failure exit of b_loop.
    ''' </summary>
    Private ck As String = "Boundary loop of a subregion could not be built."
    Public Function b_loop(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef ns2 As Integer, ByRef subregions2() As Type_Subregion2, ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef elements() As Type_Element) As Boolean
        ' used to generate bounded loops of entities enclosing a subregion
        ' such loops are used to avoid intersections from subregion boundaries
        Dim start_ent, next_ent, istart, startnodes As Integer
        Dim start_pt As Integer
        Dim i, j, ic, ir, jseq, jent, iloop As Integer
        Dim ie0, ie1, iseq, ient, se, ee As Integer
        Dim sx, sy, ex, ey, ax, bx, by, thet_el As Double
        Dim it1, stmp, etmp As Integer
        Dim ent_start_done As Boolean
        ' ns2 counts loops over all subregions, so loops of later subregions are appended after
        ' earlier ones rather than restarting at 1.
        ns2 = 0
        ' skip subregions one by one
        For ir = 1 To num_subregions
            ' One flag per entry of the subregion's ccw order; ReDim gives indices 0 to n, but
            ' only 1 to n are used.
            ReDim subregions1(ir).sub_ent.i_ccw_order_engaged(subregions(ir).num_ent_in_reg)
            For i = 1 To subregions(ir).num_ent_in_reg
                subregions1(ir).sub_ent.i_ccw_order_engaged(i) = False
            Next i
            ' CONTINUE LOOPS UNTIL ALL ENTITIES IN THE SUBREGION ARE USED
Continue_Loops:
            ' startnodes is the write position in the current loop's bound_nodes and ends as that
            ' loop's length.
            startnodes = 0
            i = 0
            Do
                i = i + 1
            Loop While subregions1(ir).sub_ent.i_ccw_order_engaged(i) = True And i < subregions(ir).num_ent_in_reg
            ' The Do loop stops on the first unengaged entry or at the last index; the subregion
            ' is finished only when it reaches the last index and that entry is engaged too.
            If i = subregions(ir).num_ent_in_reg And subregions1(ir).sub_ent.i_ccw_order_engaged(i) = True Then GoTo All_Loops_Built
            ' LOOK FOR ENTITIES WITHIN LOOP
            ns2 = ns2 + 1
            subregions2(ns2).ireg = ir
            ' Keeps the sign stored in the ccw order, which sets the direction in which the first
            ' entity is walked.
            start_ent = subregions1(ir).i_ccw_order(i)
            subregions1(ir).sub_ent.i_ccw_order_engaged(i) = True
            next_ent = start_ent
            istart = ns2
            ' Snapshot of every loop built so far, including the new one not yet filled, with node
            ' arrays cloned so the display gets copies.
            Dim tloops(ns2) As Type_BoundLoop
            For iloop = 1 To ns2
                tloops(iloop).i_loop_nodes = subregions2(iloop).i_bound_nodes
                tloops(iloop).ireg = subregions2(iloop).ireg
                tloops(iloop).loop_nodes = CType(subregions2(iloop).bound_nodes.Clone(), Integer())
            Next iloop
            ' istart = ns2 marks the newest loop for the display.
            DisplayInformationByForm(num_nodes, num_elements, istart, nodes, elements, "Boundary Loop", tloops, False, False, False, False, False)
Next_Entity:
            ' A positive entity is walked from its start point: that point's node comes first,
            ' then the interior nodes in stored order, so 3 interior nodes add 4 entries.
            If next_ent > 0 Then
                startnodes = startnodes + 1
                ' Exceeding either MAX_NODES or the fixed 10000 aborts the whole function, leaving
                ' ns2 and the partial loop as they are.
                If startnodes > MAX_NODES Then
                    messegef(ck)
                    b_loop = False
                    Exit Function
                End If
                If startnodes > 10000 Then
                    messegef(ck)
                    b_loop = False
                    Exit Function
                End If
                subregions2(ns2).bound_nodes(startnodes) = points1(entities1(next_ent).i_start_point).i_ppoint
                For jent = 1 To entities1(next_ent).i_nodes
                    startnodes = startnodes + 1
                    If startnodes > 10000 Then
                        messegef(ck)
                        b_loop = False
                        Exit Function
                    End If
                    ie0 = entities1(next_ent).nodes(jent)
                    subregions2(ns2).bound_nodes(startnodes) = ie0
                Next jent
            ElseIf next_ent < 0 Then
                startnodes = startnodes + 1
                If startnodes > MAX_NODES Then
                    messegef(ck)
                    b_loop = False
                    Exit Function
                End If
                If startnodes > 10000 Then
                    messegef(ck)
                    b_loop = False
                    Exit Function
                End If
                ' A negative entity is walked from its end point, so the end point's node comes
                ' first and the interior nodes are taken in reverse.
                subregions2(ns2).bound_nodes(startnodes) = points1(entities1(Math.Abs(next_ent)).i_end_point).i_ppoint
                For jent = entities1(Math.Abs(next_ent)).i_nodes To 1 Step -1
                    startnodes = startnodes + 1
                    If startnodes > 10000 Then
                        messegef(ck)
                        b_loop = False
                        Exit Function
                    End If
                    ie0 = entities1(Math.Abs(next_ent)).nodes(jent)
                    subregions2(ns2).bound_nodes(startnodes) = ie0
                Next jent
            Else
                ' A zero index names neither an entity nor a direction, so the walk stops.
                messegef(ck)
                b_loop = False
                Exit Function
            End If
            ' ORGANIZE THE NODES AND ELEMENTS ON ITS BOUNDARY
            If (next_ent) > 0 Then
                ' start_pt becomes the point reached at the far end of the walked entity, the
                ' corner where the next entity is chosen.
                start_pt = entities1(next_ent).i_end_point
            Else
                start_pt = entities1(Math.Abs(next_ent)).i_start_point
            End If
            ' If the walked entity is in the ccw order, its position i lets its ccw successor
            ' serve as the first candidate.
            For j = 1 To subregions(ir).num_ent_in_reg
                If Math.Abs(subregions1(ir).i_ccw_order(j)) = Math.Abs(next_ent) Then
                    i = j
                    ent_start_done = True
                    GoTo Entries_Are_Ccw
                End If
            Next j
            ' With no seeded candidate, thet_el starts at 1e32 so any angle wins, and iseq = 0
            ' marks that nothing has been found yet.
            ent_start_done = False
            thet_el = 1.0E+32
            iseq = 0
            ient = 0
            sx = points(start_pt).x
            sy = points(start_pt).y
            ' e is the point the walk came from, so d_angle measures the turn at start_pt from the
            ' incoming entity to each candidate.
            If next_ent < 0 Then
                ex = points(entities1(Math.Abs(next_ent)).i_end_point).x
                ey = points(entities1(Math.Abs(next_ent)).i_end_point).y
            Else
                ex = points(entities1(next_ent).i_start_point).x
                ey = points(entities1(next_ent).i_start_point).y
            End If
            ' Scans ccw-order entities touching start_pt; iseq and ient take the stored signed
            ' value, and i = ic - 1 so that i + 1 later refers to the chosen entry.
            For ic = 1 To subregions(ir).num_ent_in_reg
                ie1 = subregions1(ir).i_ccw_order(ic)
                se = entities1(Math.Abs(ie1)).i_start_point
                ee = entities1(Math.Abs(ie1)).i_end_point
                If se = start_pt Then
                    bx = points(ee).x
                    by = points(ee).y
                ElseIf ee = start_pt Then
                    bx = points(se).x
                    by = points(se).y
                Else
                    Continue For
                End If
                ax = d_angle(sx, sy, bx, by, ex, ey)
                If ax < thet_el Then
                    thet_el = ax
                    iseq = ie1
                    ient = ie1
                    i = ic - 1
                End If
            Next ic
            GoTo For_Next_Ent
Entries_Are_Ccw:
            it1 = next_ent
            ' The successor wraps around: with 5 entries and i = 5, ient is entry 1.
            If i < subregions(ir).num_ent_in_reg Then
                ient = subregions1(ir).i_ccw_order(i + 1)
            Else
                ient = subregions1(ir).i_ccw_order(1)
            End If
            iseq = ient
            sx = points(start_pt).x
            sy = points(start_pt).y
            ' b is the candidate's far point, chosen by its sign: a positive entity ends at its
            ' end point, a negative one at its start point.
            If iseq > 0 Then
                bx = points(entities1(iseq).i_end_point).x
                by = points(entities1(iseq).i_end_point).y
            Else
                bx = points(entities1(Math.Abs(iseq)).i_start_point).x
                by = points(entities1(Math.Abs(iseq)).i_start_point).y
            End If
            If it1 < 0 Then
                ex = points(entities1(Math.Abs(it1)).i_end_point).x
                ey = points(entities1(Math.Abs(it1)).i_end_point).y
            Else
                ex = points(entities1(it1).i_start_point).x
                ey = points(entities1(it1).i_start_point).y
            End If
            ' The ccw successor's angle is the bar that the sequence scan below must beat with a
            ' strictly smaller value.
            thet_el = d_angle(sx, sy, bx, by, ex, ey)
For_Next_Ent:
            ' Scans every entity of every sequence of the subregion; ic is used unsigned as an
            ' entity index.
            For jseq = 1 To subregions(ir).nseq
                For jent = 1 To subregions(ir).seq(jseq).num_ent_in_seq
                    ic = subregions1(ir).seq_arr(jseq).i_ent_s(jent)
                    stmp = entities1(ic).i_start_point
                    etmp = entities1(ic).i_end_point
                    ' When the walked entity was not in the ccw order, it is skipped so it cannot
                    ' be picked again at this corner.
                    If ent_start_done = False And Math.Abs(ic) = Math.Abs(next_ent) Then GoTo Next_Jent
                    If stmp = start_pt Then
                        bx = points(etmp).x
                        by = points(etmp).y
                    ElseIf etmp = start_pt Then
                        bx = points(stmp).x
                        by = points(stmp).y
                    Else
                        Continue For
                    End If
                    ax = d_angle(sx, sy, bx, by, ex, ey)
                    If ax < thet_el Then
                        thet_el = ax
                        ' The sign records direction: an entity starting at start_pt is walked
                        ' forward, one ending there is walked backward.
                        If stmp = start_pt Then
                            iseq = ic
                        Else
                            iseq = -1 * ic
                        End If
                    End If
Next_Jent:
                Next jent
            Next jseq
            ' If no entity touched start_pt, the walk turns back along the same entity in the
            ' opposite direction.
            If thet_el > 1.0E+31 And iseq = 0 Then
                iseq = -1 * next_ent
            End If
            next_ent = iseq
            ' If the ccw candidate was kept, entry i + 1 is marked engaged so no later loop starts
            ' from it; at i = n the wrapped entry 1 is not marked.
            If Math.Abs(iseq) = Math.Abs(ient) AndAlso i < subregions(ir).num_ent_in_reg Then
                subregions1(ir).sub_ent.i_ccw_order_engaged(i + 1) = True
            End If
            ' Absolute values are compared, so reaching the start entity in either direction
            ' closes the loop.
            If Math.Abs(next_ent) <> Math.Abs(start_ent) Then GoTo Next_Entity
            ' The count is stored only on closing; Continue_Loops then looks for an unengaged
            ' entry to start another loop in the same subregion.
            subregions2(ns2).i_bound_nodes = startnodes
            GoTo Continue_Loops
All_Loops_Built:
        Next ir
        b_loop = True
    End Function
End Module
