' Removes boundary-loop corners that are very sharp (at most pi/3) or sharper than 11*pi/6 on the
' reflex side by merging a neighbouring loop node into the other neighbour, then renumbers nodes
' everywhere. For each boundary loop, smallan1 scans corners on a padded working copy of the loop
' node list. Before collapsing a corner, it checks the adjacent elements, and it calls
' goto_continue_i on every element to confirm that the merge leaves no quadrilateral corner above
' pi. Dropped nodes are flagged with coordinates of 1e32 and the scan restarts. After all loops,
' flagged nodes are squeezed out of the node array, and element connectivity and loop node lists
' are rewritten through an old-to-new map. A missing neighbour element produces a warning and a
' False result, with changes already made to nodes, elements and earlier loops left in place.
Option Strict Off
Option Explicit On
Module modSMALLAN1

    ''' <summary>
    ''' Degree forms of the pi/3 and 11*pi/6 radian thresholds that smallan1 assigns to small_angle
    ''' and large_angle.
    ''' </summary>
    Const small_angle1 As Double = 60
    Const large_angle1 As Double = 330
    ''' <summary>
    ''' Degree form of the pi bound that goto_continue_i applies to each element corner.
    ''' </summary>
    Const ELEMENT_INTERNAL_ANGLE_LIMIT As Double = 180
    Const ACTIVATE_LARGE_INTERNAL_ANGLE_CHECK As Boolean = True

    ''' <summary>
    ''' Works in place: nodes, elements and boundloops are rewritten, and num_nodes is reduced to
    ''' the count of surviving nodes. Each loop_nodes array must have room for index 0 and index
    ''' i_loop_nodes+1, because the working copy uses them as wrap-around slots.
    ''' </summary>
    Public Function smallan1(ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef elements() As Type_Element, ByRef num_boundloops As Integer, ByRef boundloops() As Type_BoundLoop) As Boolean
            Dim i_loop, n1, n, ielem, ielem_copy, loop_no As Integer
            Dim i_loop_node, ielem1, ielem2, ielem_local_side_number1, ielem_local_side_number2, ieval1, ieval2, jel1, jel2, jeval1, jeval1_local, jeval2, jeval2_local As Integer
            Dim loop_node3(), tmp_num_nodes_in_loop As Integer
            Dim x_prev, y_prev As Double
            Dim new_elements() As Type_Element
            Dim angle_in_loop, small_angle, large_angle As Double
            Dim x1, y1, x2, y2, x3, y3, x4, x5 As Double
            Dim str1 As String
            Dim new_num_nodes As Integer

            ' new_elements holds a snapshot of elements 1..num_elements before each trial merge,
            ' so it must be at least num_elements long; small meshes get a fixed 20001 slots.
            If (num_elements > 20000) Then
                ReDim new_elements(2 * num_elements)
            Else
                ReDim new_elements(20001)
            End If

            ' Stays True unless one of the neighbour-element searches below finds nothing.
            smallan1 = True

            ' In radians, pi/3 is about 1.047 (60 degrees) and 11*pi/6 is about 5.760 (330
            ' degrees).
            small_angle = Math.PI / 3
            large_angle = 11 * Math.PI / 6
            'LOOP ON BOUNDLOOPS

            For i_loop = 1 To num_boundloops
                'LOOP ON BOUNDLOOP NODES
                'find the smallest angle in bound loop

                tmp_num_nodes_in_loop = boundloops(i_loop).i_loop_nodes
                ' i_loop_node is the live node count of the working copy and shrinks as corners
                ' collapse. tmp_num_nodes_in_loop keeps the starting count so that L3 can clear
                ' the vacated tail.
                i_loop_node = boundloops(i_loop).i_loop_nodes
                ' All edits happen on this copy. It is written back to the loop only at L3.
                loop_node3 = boundloops(i_loop).loop_nodes.Clone

L1:
                ' L1 is the restart point after every collapse. A loop with fewer than 3 nodes has
                ' no corner left to test.
                If (i_loop_node < 3) Then
                    GoTo L3
                End If
                For n1 = 1 To i_loop_node

                    ' Wrap padding: slot 0 mirrors the last node and slot count+1 mirrors the
                    ' first, so n1-1 and n1+1 are valid at both ends. For example, with 5 nodes
                    ' and n1=1, the previous node is read from slot 0, which holds the node of
                    ' slot 5.
                    loop_node3(0) = loop_node3(i_loop_node)
                    loop_node3(i_loop_node + 1) = loop_node3(1)

                    ' The corner is node n1 at (x2,y2), with the next node at (x3,y3) and the
                    ' previous one at (x1,y1). The angle is taken at the corner between the ray to
                    ' the next node and the ray to the previous node.
                    x2 = nodes(loop_node3(n1)).x
                    y2 = nodes(loop_node3(n1)).y


                    x3 = nodes(loop_node3(n1 + 1)).x
                    y3 = nodes(loop_node3(n1 + 1)).y
                    x1 = nodes(loop_node3(n1 - 1)).x
                    y1 = nodes(loop_node3(n1 - 1)).y

                    'find angle b/w 123
                    angle_in_loop = modD_ANGLE.d_angle(x2, y2, x3, y3, x1, y1)

                    ' x4 and x5 are reused as the dy and dx of each edge. d1 is the edge length to
                    ' the next node and d2 the edge length to the previous node.
                    x4 = y3 - y2
                    x5 = x3 - x2


                    Dim d1 As Double
                    Dim d2 As Double

                    d1 = modESD.Hypot(x4, x5)

                    x4 = y1 - y2
                    x5 = x1 - x2


                    d2 = modESD.Hypot(x4, x5)


                    Dim dmin As Double
                    Dim dmax As Double
                    If d1 < d2 Then
                        dmin = d1
                    Else
                        dmin = d2
                    End If

                    If d1 >= d2 Then
                        dmax = d1
                    Else
                        dmax = d2
                    End If

                    ' Corners whose two edges differ by more than a factor of 3.5 are left alone:
                    ' d1=1, d2=4 skips, while d1=1, d2=3 goes on. A corner that passes is treated
                    ' only if its angle is at most pi/3 or above 11*pi/6, for example 0.87 rad (50
                    ' degrees) or 5.93 rad (340 degrees).
                    If dmax > 3.5 * dmin Then GoTo L2

                    'Assume that the areas (elements, loops, cross sections ... ) are correctly defined.
                    'The modification below is to solve quietly the
                    'incompatibility conditions without waist of cpu
                    'time. The bad angle node is discarted and eventually
                    'the code will create a pair of triangular elements in
                    'case it is necessary to cover that region. See below

                    If (angle_in_loop <= small_angle) Or (angle_in_loop > large_angle) Then
                        ' Find the 2 elements associated to the bad angle
                        ' elements ielem1 and 2 are the elements and ieval1 and 2 are the evaluation point at elements

                        ielem1 = 0
                        ' Takes the first element for which strcmp against the loop's subregion
                        ' name is False and in which the previous node and the corner together
                        ' give two matches. ieval1 records the corner's local position (1 to 4) in
                        ' that element.
                        For ielem = 1 To num_elements
                            If (Not modESD.strcmp(elements(ielem).subregion_name, CStr(boundloops(i_loop).subregion_name))) Then
                                loop_no = 0
                                If (elements(ielem).node1 = loop_node3(n1 - 1)) Then loop_no += 1
                                If (elements(ielem).node2 = loop_node3(n1 - 1)) Then loop_no += 1
                                If (elements(ielem).node3 = loop_node3(n1 - 1)) Then loop_no += 1
                                If (elements(ielem).node4 = loop_node3(n1 - 1)) Then loop_no += 1

                                If (elements(ielem).node1 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval1 = 1
                                End If
                                If (elements(ielem).node2 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval1 = 2
                                End If
                                If (elements(ielem).node3 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval1 = 3
                                End If
                                If (elements(ielem).node4 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval1 = 4
                                End If
                                If (loop_no = 2) Then
                                    ielem1 = ielem
                                    Exit For
                                End If
                            End If
                        Next



                        ' Without an element on the previous edge the corner cannot be checked, so
                        ' the whole routine stops with False.
                        If (ielem1 = 0) Then
                            str1 = " In smallan1(): warning 51\n"
                            Call modQB.messegef(str1)
                            str1 = "   (mesh cannot be created: trying to reduce step size.)\n"
                            Call modQB.messegef(str1)
                            smallan1 = False
                            Exit Function
                        End If

                        ' Same search for the edge from the corner to the next node; ieval2
                        ' records the corner's local position in ielem2.
                        ielem2 = 0
                        For ielem = 1 To num_elements
                            If (Not modESD.strcmp(elements(ielem).subregion_name, CStr(boundloops(i_loop).subregion_name))) Then
                                loop_no = 0
                                If (elements(ielem).node1 = loop_node3(n1 + 1)) Then loop_no += 1
                                If (elements(ielem).node2 = loop_node3(n1 + 1)) Then loop_no += 1
                                If (elements(ielem).node3 = loop_node3(n1 + 1)) Then loop_no += 1
                                If (elements(ielem).node4 = loop_node3(n1 + 1)) Then loop_no += 1

                                If (elements(ielem).node1 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval2 = 1
                                End If
                                If (elements(ielem).node2 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval2 = 2
                                End If
                                If (elements(ielem).node3 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval2 = 3
                                End If
                                If (elements(ielem).node4 = loop_node3(n1)) Then
                                    loop_no += 1
                                    ieval2 = 4
                                End If
                                If (loop_no = 2) Then
                                    ielem2 = ielem
                                    Exit For
                                End If
                            End If
                        Next

                        If (ielem2 = 0) Then
                            str1 = " In smallan1(): warning 52\n"
                            Call modQB.messegef(str1)
                            str1 = "   (mesh cannot be created: trying to reduce step size.)\n"
                            Call modQB.messegef(str1)
                            smallan1 = False
                            Exit Function
                        End If
                        'Find the local edge involved in the loop (side 1 to side 4 edge)
                        If (ieval1 = 1) Then
                            ielem_local_side_number1 = 4
                        Else
                            ielem_local_side_number1 = ieval1 - 1
                        End If

                        If (ieval2 = 4) Then
                            ielem_local_side_number2 = 1
                        Else
                            ielem_local_side_number2 = ieval2 + 1
                        End If

                        'get node number 1 of neighbour element
                        Select Case ielem_local_side_number1
                            ' The local positions are replaced in the same variables by the global
                            ' node numbers found there.
                            Case 1 : ielem_local_side_number1 = elements(ielem1).node1
                            Case 2 : ielem_local_side_number1 = elements(ielem1).node2
                            Case 3 : ielem_local_side_number1 = elements(ielem1).node3
                            Case 4 : ielem_local_side_number1 = elements(ielem1).node4
                        End Select
                        'get node number 2 of neighbour element
                        Select Case ielem_local_side_number2
                            Case 1 : ielem_local_side_number2 = elements(ielem2).node1
                            Case 2 : ielem_local_side_number2 = elements(ielem2).node2
                            Case 3 : ielem_local_side_number2 = elements(ielem2).node3
                            Case 4 : ielem_local_side_number2 = elements(ielem2).node4
                        End Select

                        ' If the node before the corner in ielem1 and the node after the corner in
                        ' ielem2 are the same global node, the corner is kept.
                        If (ielem_local_side_number1 = ielem_local_side_number2) Then
                            GoTo L2
                        End If

                        ' For a four-node loop the node two slots away is also checked: n1=1 uses
                        ' slot 3, 2 uses 4, 3 uses 1, and 4 uses 2.
                        If (i_loop_node = 4) Then
                            If (n1 = 1) Then
                                jel1 = loop_node3(3)
                            End If
                            If (n1 = 2) Then
                                jel1 = loop_node3(4)
                            End If
                            If (n1 = 3) Then
                                jel1 = loop_node3(1)
                            End If
                            If (n1 = 4) Then
                                jel1 = loop_node3(2)
                            End If

                            ' Finds an element holding both the previous node and that opposite
                            ' node; jeval1_local records the opposite node's local position.
                            ielem1 = 0
                            For ielem = 1 To num_elements
                                If (Not modESD.strcmp(elements(ielem).subregion_name, CStr(boundloops(i_loop).subregion_name))) Then
                                    loop_no = 0
                                    If (elements(ielem).node1 = loop_node3(n1 - 1)) Then loop_no += 1
                                    If (elements(ielem).node2 = loop_node3(n1 - 1)) Then loop_no += 1
                                    If (elements(ielem).node3 = loop_node3(n1 - 1)) Then loop_no += 1
                                    If (elements(ielem).node4 = loop_node3(n1 - 1)) Then loop_no += 1

                                    If (elements(ielem).node1 = jel1) Then
                                        loop_no += 1
                                        jeval1_local = 1
                                    End If
                                    If (elements(ielem).node2 = jel1) Then
                                        loop_no += 1
                                        jeval1_local = 2
                                    End If
                                    If (elements(ielem).node3 = jel1) Then
                                        loop_no += 1
                                        jeval1_local = 3
                                    End If
                                    If (elements(ielem).node4 = jel1) Then
                                        loop_no += 1
                                        jeval1_local = 4
                                    End If
                                    If (loop_no = 2) Then
                                        ielem1 = ielem
                                        Exit For
                                    End If
                                End If
                            Next
                            ' As with the first two searches, a missing element ends the routine
                            ' with False.
                            If (ielem1 = 0) Then
                                str1 = " In smallan1(): warning 53\n"
                                Call modQB.messegef(str1)
                                str1 = "   (mesh cannot be created: trying to reduce step size.)\n"
                                Call modQB.messegef(str1)
                                smallan1 = False
                                Exit Function

                            End If
                            ' jel2 receives an element index here: the element holding both the
                            ' next node and the opposite node.
                            jel2 = 0
                            For ielem = 1 To num_elements
                                If (Not modESD.strcmp(elements(ielem).subregion_name, CStr(boundloops(i_loop).subregion_name))) Then
                                    loop_no = 0
                                    If (elements(ielem).node1 = loop_node3(n1 + 1)) Then loop_no += 1
                                    If (elements(ielem).node2 = loop_node3(n1 + 1)) Then loop_no += 1
                                    If (elements(ielem).node3 = loop_node3(n1 + 1)) Then loop_no += 1
                                    If (elements(ielem).node4 = loop_node3(n1 + 1)) Then loop_no += 1

                                    If (elements(ielem).node1 = jel1) Then
                                        loop_no += 1
                                        jeval2_local = 1
                                    End If
                                    If (elements(ielem).node2 = jel1) Then
                                        loop_no += 1
                                        jeval2_local = 2
                                    End If
                                    If (elements(ielem).node3 = jel1) Then
                                        loop_no += 1
                                        jeval2_local = 3
                                    End If
                                    If (elements(ielem).node4 = jel1) Then
                                        loop_no += 1
                                        jeval2_local = 4
                                    End If
                                    If (loop_no = 2) Then
                                        jel2 = ielem
                                        Exit For
                                    End If
                                End If
                            Next
                            If (jel2 = 0) Then
                                str1 = " In smallan1(): warning 54\n"
                                Call modQB.messegef(str1)
                                str1 = "   (mesh cannot be created: trying to reduce step size.)\n"
                                Call modQB.messegef(str1)
                                smallan1 = False
                                Exit Function
                            End If

                            ' Here the steps run the other way round from ieval1/ieval2: one
                            ' forward in the first element and one back in the second, each
                            ' wrapping between 1 and 4.
                            If (jeval1_local = 4) Then
                                jeval1 = 1
                            Else
                                jeval1 = jeval1_local + 1
                            End If

                            If (jeval2_local = 1) Then
                                jeval2 = 4
                            Else
                                jeval2 = jeval2_local - 1
                            End If
                            'Find the local edge involved in the loop (side 1 to side 4 edge)

                            'get node number 1 of neighbour element
                            Select Case jeval1
                                Case 1 : jeval1 = elements(ielem1).node1
                                Case 2 : jeval1 = elements(ielem1).node2
                                Case 3 : jeval1 = elements(ielem1).node3
                                Case 4 : jeval1 = elements(ielem1).node4
                            End Select
                            'get node number 2 of neighbour element
                            Select Case jeval2
                                Case 1 : jeval2 = elements(jel2).node1
                                Case 2 : jeval2 = elements(jel2).node2
                                Case 3 : jeval2 = elements(jel2).node3
                                Case 4 : jeval2 = elements(jel2).node4
                            End Select

                            ' The corner is kept when both elements lead from the opposite node to
                            ' the same global node.
                            If (jeval1 = jeval2) Then
                                GoTo L2
                            End If
                        End If
                        ' Midpoint of the previous and next nodes. It becomes the new position of
                        ' the surviving node when both neighbours belong to the subregion.
                        x_prev = (x3 + x1) / 2
                        y_prev = (y3 + y1) / 2


                        ' Both neighbours are subregion nodes: the previous node is merged into
                        ' the next one, which moves to the midpoint.
                        If (nodes(loop_node3(n1 - 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And nodes(loop_node3(n1 + 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then

                            ' goto_continue_i rewrites element nodes in place even when it returns
                            ' False, so the full set is snapshotted. The first True restores every
                            ' element and leaves this corner as it was.
                            For ielem = 1 To num_elements
                                new_elements(ielem) = elements(ielem).Clone
                            Next ielem

                            For ielem = 1 To num_elements

                                ' Option 1 replaces the previous node by the next one and tests
                                ' the element with that corner placed at the midpoint.
                                If (goto_continue_i(nodes, ielem, elements, n1, loop_node3, 1, x_prev, y_prev)) Then
                                    For ielem_copy = 1 To num_elements
                                        elements(ielem_copy) = new_elements(ielem_copy).Clone
                                    Next ielem_copy
                                    GoTo L2
                                End If
                            Next ielem

                            ' Collapse: the corner slot is cleared and the previous node is
                            ' flagged with 1e32 for removal later. When n1=1 the previous node's
                            ' real slot is the last one, since slot 0 is only a mirror.
                            loop_node3(n1) = 0
                            nodes(loop_node3(n1 - 1)).x = 1.0E+32
                            nodes(loop_node3(n1 - 1)).y = 1.0E+32
                            If (n1 = 1) Then
                                loop_node3(i_loop_node) = 0
                            Else
                                loop_node3(n1 - 1) = 0
                            End If
                            nodes(loop_node3(n1 + 1)).x = x_prev
                            nodes(loop_node3(n1 + 1)).y = y_prev
                            ' Compacts out the zeroed slots. For example, [a,b,c,d,e] with n1=2
                            ' clears a and b and leaves [c,d,e] with a count of 3.
                            new_num_nodes = 0
                            For n = 1 To i_loop_node
                                If loop_node3(n) <> 0 Then
                                    new_num_nodes += 1
                                    loop_node3(new_num_nodes) = loop_node3(n)
                                End If
                            Next
                            i_loop_node = new_num_nodes

                            ' Indices have shifted and the wrap slots are stale, so the scan
                            ' restarts from the first corner.
                            GoTo L1
                        End If
                        ' Only the previous node is a subregion node: it is merged into the next
                        ' node, which keeps its position.
                        If (nodes(loop_node3(n1 - 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And nodes(loop_node3(n1 + 1)).belongs_to <> Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then


                            For ielem = 1 To num_elements
                                new_elements(ielem) = elements(ielem).Clone
                            Next ielem

                            For ielem = 1 To num_elements
                                ' Option 2 renumbers without moving coordinates, so the convexity
                                ' test reads each element's stored node positions.
                                If (goto_continue_i(nodes, ielem, elements, n1, loop_node3, 2, x_prev, y_prev)) Then
                                    For ielem_copy = 1 To num_elements
                                        elements(ielem_copy) = new_elements(ielem_copy).Clone
                                    Next ielem_copy
                                    GoTo L2
                                End If
                            Next ielem





                            ' Same removal as above, except that the next node is not moved.
                            loop_node3(n1) = 0
                            nodes(loop_node3(n1 - 1)).x = 1.0E+32
                            nodes(loop_node3(n1 - 1)).y = 1.0E+32
                            If (n1 = 1) Then
                                loop_node3(i_loop_node) = 0
                            Else
                                loop_node3(n1 - 1) = 0
                            End If

                            new_num_nodes = 0
                            For n = 1 To i_loop_node
                                If loop_node3(n) <> 0 Then
                                    new_num_nodes += 1
                                    loop_node3(new_num_nodes) = loop_node3(n)
                                End If
                            Next
                            i_loop_node = new_num_nodes

                            GoTo L1
                        End If
                        ' Only the next node is a subregion node: mirror case, where the next node
                        ' is merged into the previous one and the next node is flagged for
                        ' removal.
                        If (nodes(loop_node3(n1 - 1)).belongs_to <> Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And nodes(loop_node3(n1 + 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                            For ielem = 1 To num_elements
                                new_elements(ielem) = elements(ielem).Clone
                            Next ielem

                            For ielem = 1 To num_elements

                                If (goto_continue_i(nodes, ielem, elements, n1, loop_node3, 3, x_prev, y_prev)) Then
                                    For ielem_copy = 1 To num_elements
                                        elements(ielem_copy) = new_elements(ielem_copy).Clone
                                    Next ielem_copy
                                    GoTo L2
                                End If
                            Next ielem


                            loop_node3(n1) = 0
                            nodes(loop_node3(n1 + 1)).x = 1.0E+32
                            nodes(loop_node3(n1 + 1)).y = 1.0E+32
                            ' When n1 is the last slot, the next node is the mirror in slot
                            ' count+1, so its real slot is 1.
                            If (i_loop_node = n1) Then
                                loop_node3(1) = 0
                            Else
                                loop_node3(n1 + 1) = 0
                            End If
                            new_num_nodes = 0
                            For n = 1 To i_loop_node
                                If loop_node3(n) <> 0 Then
                                    new_num_nodes += 1
                                    loop_node3(new_num_nodes) = loop_node3(n)
                                End If
                            Next
                            i_loop_node = new_num_nodes

                            GoTo L1
                        End If
                    End If
' Corners with neither neighbour in the subregion also arrive here unchanged.
L2:
                Next
L3:

                ' Clears the slots vacated by collapses, up to the loop's starting count.
                For n1 = i_loop_node + 1 To tmp_num_nodes_in_loop
                    loop_node3(n1) = 0
                Next n1

                ' The shortened list still holds old node numbers; they are renumbered after all
                ' loops are done.
                boundloops(i_loop).i_loop_nodes = i_loop_node
                For n = 1 To i_loop_node
                    boundloops(i_loop).loop_nodes(n) = loop_node3(n)
                Next

            Next i_loop


            '*****************************************************************************
            'COMBINE ALL NODES IN ARRAY NODE AND RENUMBER NODES IN ELEMENTS
            ReDim loop_node3(num_nodes + 1)

            ' loop_node3 now maps each old node number to its new number, with 0 for removed
            ' nodes. For example, with 5 nodes and node 2 flagged, 1→1, 2→0, 3→2, 4→3, 5→4.
            new_num_nodes = 0
            For n = 1 To num_nodes
                ' 1e31 sits below the 1e32 flag, so only flagged nodes fail this test.
                If (nodes(n).x < 1.0E+31) Then
                    new_num_nodes += 1
                    ' The new index never exceeds n, so each copy lands on a slot that has already
                    ' been read.
                    nodes(new_num_nodes) = nodes(n).Clone
                    loop_node3(n) = new_num_nodes
                Else
                    loop_node3(n) = 0
                End If
            Next n

            ' The caller sees the reduced node count through the ByRef argument.
            num_nodes = new_num_nodes

            ' Every element corner is renumbered through the map; a corner still naming a removed
            ' node would become 0.
            For ielem = 1 To num_elements
                elements(ielem).node1 = loop_node3(elements(ielem).node1)
                elements(ielem).node2 = loop_node3(elements(ielem).node2)
                elements(ielem).node3 = loop_node3(elements(ielem).node3)
                elements(ielem).node4 = loop_node3(elements(ielem).node4)
            Next ielem


            ' Each loop's node list is filtered and renumbered in place, dropping any node that
            ' maps to 0.
            For i_loop = 1 To num_boundloops
                new_num_nodes = 0

                For n = 1 To boundloops(i_loop).i_loop_nodes
                    If (loop_node3(boundloops(i_loop).loop_nodes(n)) > 0) Then
                        new_num_nodes += 1

                        boundloops(i_loop).loop_nodes(new_num_nodes) = loop_node3(boundloops(i_loop).loop_nodes(n))
                    End If
                Next
                boundloops(i_loop).i_loop_nodes = new_num_nodes
            Next


            ' **************************************************************************
            ReDim loop_node3(0)

    End Function

    'CUSTOM FUNCTION GOTO'S GO HERE
    Private Function goto_continue_i(ByRef nodes() As Type_Node, ByRef j As Integer, ByRef elements() As Type_Element, ByRef i As Integer, ByRef ar_nod() As Integer, ByRef optionn As Integer, ByRef xnew As Double, ByRef ynew As Double) As Boolean
        ' Static locals keep their values between calls, but each one is assigned before it is
        ' read. The function applies one node substitution to element j in place and reports
        ' whether that element then has a corner above pi.
        Static angle1, angle2, angle3, angle4, pi As Double
        Static x1, y1, x2, y2, x3, y3, x4, y4 As Double
        Static n1, n2, n3, n4 As Integer


        ' n1..n4 keep the element's node numbers as they were before the substitution, and are
        ' used for the early-exit tests.
        n1 = elements(j).node1
        n2 = elements(j).node2
        n3 = elements(j).node3
        n4 = elements(j).node4

        ' The local coordinates are the only geometry changed for the test; the nodes array is not
        ' written here.
        x1 = nodes(elements(j).node1).x
        y1 = nodes(elements(j).node1).y
        x2 = nodes(elements(j).node2).x
        y2 = nodes(elements(j).node2).y
        x3 = nodes(elements(j).node3).x
        y3 = nodes(elements(j).node3).y
        x4 = nodes(elements(j).node4).x
        y4 = nodes(elements(j).node4).y

        Select Case optionn
            Case 1
                ' Option 1 leaves an element that touches neither neighbour of corner i untouched
                ' and returns False without any angle test.
                If (Not n1 = ar_nod(i - 1)) And (Not n1 = ar_nod(i + 1)) And (Not n2 = ar_nod(i - 1)) And (Not n2 = ar_nod(i + 1)) And (Not n3 = ar_nod(i - 1)) And (Not n3 = ar_nod(i + 1)) And (Not n4 = ar_nod(i - 1)) And (Not n4 = ar_nod(i + 1)) Then
                    goto_continue_i = False
                    Exit Function
                End If

                ' Every occurrence of the previous node becomes the next node, and that corner is
                ' placed at (xnew,ynew) for the test.
                If (elements(j).node1 = ar_nod(i - 1)) Then
                    elements(j).node1 = ar_nod(i + 1)
                    x1 = xnew
                    y1 = ynew
                End If

                If (elements(j).node2 = ar_nod(i - 1)) Then
                    elements(j).node2 = ar_nod(i + 1)
                    x2 = xnew
                    y2 = ynew
                End If

                If (elements(j).node3 = ar_nod(i - 1)) Then
                    elements(j).node3 = ar_nod(i + 1)
                    x3 = xnew
                    y3 = ynew
                End If

                If (elements(j).node4 = ar_nod(i - 1)) Then
                    elements(j).node4 = ar_nod(i + 1)
                    x4 = xnew
                    y4 = ynew
                End If

            Case 2
                ' Option 2 affects only elements that contain the previous node.
                If (Not n1 = ar_nod(i - 1)) And (Not n2 = ar_nod(i - 1)) And (Not n3 = ar_nod(i - 1)) And (Not n4 = ar_nod(i - 1)) Then
                    goto_continue_i = False
                    Exit Function
                End If

                ' Renumbering only; x1..y4 keep the coordinates read above.
                If (elements(j).node1 = ar_nod(i - 1)) Then
                    elements(j).node1 = ar_nod(i + 1)
                End If

                If (elements(j).node2 = ar_nod(i - 1)) Then
                    elements(j).node2 = ar_nod(i + 1)
                End If

                If (elements(j).node3 = ar_nod(i - 1)) Then
                    elements(j).node3 = ar_nod(i + 1)
                End If

                If (elements(j).node4 = ar_nod(i - 1)) Then
                    elements(j).node4 = ar_nod(i + 1)
                End If

            ' Option 3 is the mirror case: elements containing the next node have it replaced by
            ' the previous node, with no coordinate change.
            Case 3
                If (Not n1 = ar_nod(i + 1)) And (Not n2 = ar_nod(i + 1)) And (Not n3 = ar_nod(i + 1)) And (Not n4 = ar_nod(i + 1)) Then
                    goto_continue_i = False
                    Exit Function
                End If

                If (elements(j).node1 = ar_nod(i + 1)) Then
                    elements(j).node1 = ar_nod(i - 1)
                End If

                If (elements(j).node2 = ar_nod(i + 1)) Then
                    elements(j).node2 = ar_nod(i - 1)
                End If

                If (elements(j).node3 = ar_nod(i + 1)) Then
                    elements(j).node3 = ar_nod(i - 1)
                End If

                If (elements(j).node4 = ar_nod(i + 1)) Then
                    elements(j).node4 = ar_nod(i - 1)
                End If
        End Select

        ' Each angle is measured at one vertex between its two neighbours in the element, using
        ' the same vertex order as the loop-corner angle in smallan1.
        angle1 = modD_ANGLE.d_angle(x1, y1, x2, y2, x4, y4)

        angle2 = modD_ANGLE.d_angle(x2, y2, x3, y3, x1, y1)

        angle3 = modD_ANGLE.d_angle(x3, y3, x4, y4, x2, y2)

        angle4 = modD_ANGLE.d_angle(x4, y4, x1, y1, x3, y3)

        pi = Math.PI
        ' Any corner above pi makes the substitution unacceptable; for example, 3.49 rad (200
        ' degrees) is greater than 3.14 and returns True.
        If (angle1 > pi Or angle2 > pi Or angle3 > pi Or angle4 > pi) Then
            goto_continue_i = True
        Else
            goto_continue_i = False
        End If
    End Function
End Module
