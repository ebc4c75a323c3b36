' Merges nodes that lie nearly on top of each other or fold back along boundary loops of a mesh
' held in parallel arrays: nodes, elements (four corner node indices each) and boundary loops
' (ordered 1-based node lists with a count). glueloop is the entry point. It trims repeated
' closing entries and sends loops of six or fewer entries to glueLoop4Nodes or glueLoopNNodes. In
' longer loops it searches for a node on a nearly straight run whose closest non-neighbouring loop
' node is close enough to merge; each merge splits the loop and restarts the scan. It then deletes
' elements whose diagonal corners coincide, drops unused nodes and runs glueLoop2, which calls
' CheckLoopIntersection repeatedly. The merges in glueloop, glueLoop4Nodes, glueLoopNNodes and
' MergeN1_N2_In_iLoop all move coordinates first, then redirect element references, compact the
' nodes array in place, and last remap elements and loops through an old-to-new index table.
Imports System.Configuration.ConfigurationManager
Imports System.Math

Module modGLUELOOP

    ''' <summary>
    ''' Window in degrees around a straight angle for the value d_angle returns. glueloop only
    ''' treats a loop node as a merge candidate when the angle at it and at both loop neighbours
    ''' lies strictly inside this window. For example, 3.0 rad (about 171.9 degrees) qualifies, and
    ''' 150 degrees does not.
    ''' </summary>
    Private Const ANGLE_LOWER_LIMIT As Double = 160
    Private Const ANGLE_UPPER_LIMIT As Double = 200

    '------------------------------------------------------------------------------
    Function glueLoop2(ByRef num_points As Integer,
                       ByRef points() As modDataStructures.Type_Point,
                       ByRef num_entities As Integer,
                       ByRef entities1() As modDataStructures.Type_Entity1,
                       ByRef num_nodes As Integer,
                       ByRef nodes() As modDataStructures.Type_Node,
                       ByRef num_elements As Integer,
                       ByRef elements() As modDataStructures.Type_Element,
                       ByRef num_subregions As Integer,
                       ByRef num_boundloops As Integer,
                       ByRef boundloops() As modDataStructures.Type_BoundLoop) As Boolean
        'Return false if error occured

        Dim i, j As Integer
        ' Working copy of one loop's nodes, indexed from 1. CheckLoopIntersection may shorten it
        ' and hand back a new array, so the loop is written back from it only when that call
        ' reports a change.
        Dim ar_nod() As Integer
        Dim nn As Integer


        ' Runs CheckLoopIntersection on each boundary loop in turn. Each successful call removes
        ' entries from the loop, so the same loop is checked again until a call finds nothing more
        ' to change in it.
        For i = 1 To num_boundloops     'variable i is the index of a loop

            nn = boundloops(i).i_loop_nodes
            ' Sized nn + 1 with slot 0 unused, matching the 1-based loop_nodes layout.
            ReDim ar_nod(nn + 1)
            For j = 1 To nn
                ar_nod(j) = boundloops(i).loop_nodes(j)
            Next j
            '
            If CheckLoopIntersection(nn, ar_nod, num_nodes, nodes, num_elements, elements) Then
                ' The shortened list is copied back. Slots beyond the new count keep their old
                ' values, but the loops in this module stop at i_loop_nodes.
                boundloops(i).i_loop_nodes = nn
                For j = 1 To nn
                    boundloops(i).loop_nodes(j) = ar_nod(j)
                Next j
                ' Decrementing the For counter makes Next land on the same loop again, so the loop
                ' is rescanned after every change.
                i = i - 1 'Start scanning same loops
            End If
        Next i
        ' No path returns False, and glueloop calls this as a statement and discards the result.
        Return True
    End Function
    '-------------------------------------------------------------------------------------------
    Private Function CheckLoopIntersection(ByRef nn As Integer,
                        ByRef ar_nod() As Integer,
                        ByRef num_nodes As Integer,
                        ByRef nodes() As modDataStructures.Type_Node,
                        ByRef num_elements As Integer,
                        ByRef elements() As modDataStructures.Type_Element) As Boolean

        ' Walks loop positions j, with successor k and predecessor ni, both wrapping. It takes the
        ' first element holding both j and k. Provided some element also holds j and ni, it tests
        ' whether node ni lies strictly inside that first element. On the first hit it moves k to
        ' the midpoint of k and ni and redirects element references from ni to k. It then drops
        ' the numbers at positions ni and j from the list, sets nn and returns True. Otherwise it
        ' returns False. The nodes array is not compacted here.
        Dim j, k As Integer
        Dim ni As Integer
        Dim p As Integer
        Dim i As Integer
        Dim ar_in As Integer
        Dim m, n, o, r As Integer
        Dim ar_out As Integer
        Dim mm, nn2, oo, rr As Integer

        Dim loc_node_removed As Boolean
        Dim loc_node_next As Boolean
        ' pline and pp are created once and re-initialized before each inside test.
        Dim pline As New modStrRalladorUtil.udtSpArea
        Dim pp As New modStrRalladorUtil.udtSpPoint
        Dim ri As Integer
        Dim ari_nod() As Integer
        Dim X As Double
        Dim Y As Double
        Dim r1 As Integer
        Dim r2 As Integer
        Dim r3 As Integer
        Dim r4 As Integer


        For j = 1 To nn

            ' Neighbours wrap around the closed loop. For nn = 5: j = 1 gives k = 2, ni = 5; j = 5
            ' gives k = 1, ni = 4; j = 3 gives k = 4, ni = 2.
            If j = 1 Then
                k = 2

                ni = nn
            End If
            If j = nn Then
                k = 1
                ni = nn - 1
            End If
            If j > 1 And j < nn Then
                k = j + 1
                ni = j - 1
            End If
            ' Zero means no element was found. Element indices start at 1, so the later > 0 test
            ' also serves as a found flag.
            ar_in = 0
            ar_out = 0

            ' Finds the lowest-numbered element having both node j and its successor k among its
            ' four corners; Exit For keeps that first match.
            For i = 1 To num_elements
                m = elements(i).node1
                n = elements(i).node2
                o = elements(i).node3
                r = elements(i).node4
                loc_node_removed = False
                loc_node_next = False
                If ar_nod(j) = m Or ar_nod(j) = n Or ar_nod(j) = o Or ar_nod(j) = r Then loc_node_removed = True
                If ar_nod(k) = m Or ar_nod(k) = n Or ar_nod(k) = o Or ar_nod(k) = r Then loc_node_next = True
                If loc_node_next And loc_node_removed Then
                    ar_in = i
                    Exit For
                End If
            Next i


            ' Same search for an element holding node j and its predecessor ni. Only its existence
            ' is used, as a precondition for the inside test.
            For i = 1 To num_elements
                mm = elements(i).node1
                nn2 = elements(i).node2
                oo = elements(i).node3
                rr = elements(i).node4
                loc_node_removed = False
                loc_node_next = False
                If ar_nod(j) = mm Or ar_nod(j) = nn2 Or ar_nod(j) = oo Or ar_nod(j) = rr Then loc_node_removed = True
                If ar_nod(ni) = mm Or ar_nod(ni) = nn2 Or ar_nod(ni) = oo Or ar_nod(ni) = rr Then loc_node_next = True
                If loc_node_next And loc_node_removed Then
                    ar_out = i
                    Exit For
                End If
            Next i

            ' Both searches must have succeeded before the inside test is tried.
            If ar_in > 0 And ar_out > 0 Then
                ' Element ar_in becomes a four-point polygon built from corners node1 to node4 in
                ' stored order.
                pline.Initialize()
                pline.TotalPoints = 4
                ReDim pline.Points(4)
                pline.Points(1).X = nodes(elements(ar_in).node1).x
                pline.Points(1).Y = nodes(elements(ar_in).node1).y
                pline.Points(2).X = nodes(elements(ar_in).node2).x
                pline.Points(2).Y = nodes(elements(ar_in).node2).y
                pline.Points(3).X = nodes(elements(ar_in).node3).x
                pline.Points(3).Y = nodes(elements(ar_in).node3).y
                pline.Points(4).X = nodes(elements(ar_in).node4).x
                pline.Points(4).Y = nodes(elements(ar_in).node4).y

                ' The point under test is the predecessor ni, checked against the element that
                ' joins j to its successor.
                pp.Initialize()
                pp.X = nodes(ar_nod(ni)).x
                pp.Y = nodes(ar_nod(ni)).y

                ' The tolerance is a tenth of DimensionsLengthTol, so a node lying on an element
                ' edge does not count as inside.
                If pline.PointInAreaNotOnEdge(pp, (DimensionsLengthTol / 10)) Then
                    ' Node k moves to the midpoint between itself and ni. For example, k at (2, 0)
                    ' and ni at (0, 2) put k at (1, 1).
                    X = (nodes(ar_nod(k)).x + nodes(ar_nod(ni)).x) / 2
                    Y = (nodes(ar_nod(k)).y + nodes(ar_nod(ni)).y) / 2
                    nodes(ar_nod(k)).x = X
                    nodes(ar_nod(k)).y = Y


                    ' Every element slot naming ni is redirected to k. No element refers to ni
                    ' afterwards, though it stays in the nodes array.
                    For ri = 1 To num_elements

                        r1 = elements(ri).node1
                        r2 = elements(ri).node2
                        r3 = elements(ri).node3
                        r4 = elements(ri).node4

                        If r1 = ar_nod(ni) Then elements(ri).node1 = ar_nod(k)
                        If r2 = ar_nod(ni) Then elements(ri).node2 = ar_nod(k)
                        If r3 = ar_nod(ni) Then elements(ri).node3 = ar_nod(k)
                        If r4 = ar_nod(ni) Then elements(ri).node4 = ar_nod(k)
                    Next ri

                    ' Rebuilds the list without the numbers found at positions ni and j. The
                    ' filter compares node numbers, so every occurrence of those two numbers is
                    ' dropped. For example, [10, 11, 12, 13, 14] with j = 3 (so ni = 2) becomes
                    ' [10, 13, 14] and nn = 3.
                    ReDim ari_nod(nn)
                    ri = 0
                    For p = 1 To nn
                        If ar_nod(p) <> ar_nod(ni) And ar_nod(p) <> ar_nod(j) Then
                            ri = ri + 1
                            ari_nod(ri) = ar_nod(p)
                        End If
                    Next p
                    nn = ri
                    ' ar_nod is ByRef, so the caller receives the new array. Returning True tells
                    ' glueLoop2 to copy it back and rescan.
                    ar_nod = ari_nod
                    Return True
                End If

            End If

        Next j

        ' No position met both the adjacency test and the inside test, so the caller leaves the
        ' loop unchanged.
        Return False
    End Function
    '------------------------------------------------------------
    Function glueLoop4Nodes(iLoop As Integer, ByRef num_points As Integer, ByRef points() As modDataStructures.Type_Point, _
                            ByRef num_entities As Integer, ByRef entities1() As modDataStructures.Type_Entity1, ByRef num_nodes As Integer, _
                            ByRef nodes() As modDataStructures.Type_Node, ByRef num_elements As Integer, _
                            ByRef elements() As modDataStructures.Type_Element, ByRef num_subregions As Integer, _
                            ByRef num_boundloops As Integer, ByRef boundloops() As modDataStructures.Type_BoundLoop) As Boolean
        '
        ' This routine "glues" together 4-noded loops existing inside a subregion
        'Mar 07, 07
        Dim n1, n2, n3 As Integer
        ' Handles a loop with four entries. It first counts how many element corner slots refer to
        ' each loop node. If a loop node has a count of 1 and its single element has two other
        ' loop nodes as corners, the three nodes collapse into one at their centroid, the loop is
        ' emptied and the nodes array is compacted. If instead every loop node has a count above
        ' 1, pairs of opposite sides go to FindInterSection, and the two values it returns decide
        ' which node numbers FlipNodeN1_N2 swaps. No path assigns the result, so it returns False,
        ' and glueloop ignores it.
        Dim num_removed_nodes As Integer
        Dim ar_nod() As Integer
        Dim ar_num_elem() As Integer
        Dim i_num_elem() As Integer
        Dim i, i1 As Integer
        Dim j As Integer
        Dim rr As Integer
        Dim q As Integer
        Dim xx1, yy1 As Double
        Dim xx2, yy2 As Double
        Dim xx3, yy3 As Double
        Dim a1, a2, a3 As Double
        Dim b3 As Double

        'To have full information on which nodes will be removed from total set of nodes:
        ReDim ar_nod(num_nodes)
        ' Identity old-to-new map. It is rebuilt before use in the merge below.
        For i = 1 To num_nodes
            ar_nod(i) = i
        Next i
        'Find num_elem() for each node of boundloops(iloop)
        ReDim ar_num_elem(4)
        ' Fixed size 4 because glueloop calls this only for loops of exactly four entries; slot i
        ' belongs to loop position i. i_num_elem keeps the last element index in which that node
        ' was seen.
        ReDim i_num_elem(4)
        ' Counts are per corner slot, so a node named twice in one element counts twice. A count
        ' of 1 therefore means exactly one element uses the node, once.
        For i = 1 To boundloops(iLoop).i_loop_nodes
            For j = 1 To num_elements
                If elements(j).node1 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    i_num_elem(i) = j
                End If
                If elements(j).node2 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    i_num_elem(i) = j
                End If
                If elements(j).node3 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    i_num_elem(i) = j
                End If
                If elements(j).node4 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    i_num_elem(i) = j
                End If
            Next j
        Next i

        ' Find a node that belongs to one element only and its two neighbours in the loop:
        For i = 1 To 4
            ' Positions are tried in order. The first one with count 1 whose element also holds
            ' two other loop nodes is collapsed, and the Exit For below stops after that collapse.
            If ar_num_elem(i) = 1 Then
                n1 = boundloops(iLoop).loop_nodes(i)
                n2 = 0
                n3 = 0

                ' Scans the other three loop positions against the four corners of the node's
                ' single element. The first loop node found becomes n2 and the second becomes n3,
                ' which ends the scan. Both are reset to 0 for each i, so a zero means not found.
                For i1 = 1 To 4
                    If i <> i1 Then
                        If boundloops(iLoop).loop_nodes(i1) = elements(i_num_elem(i)).node1 Then
                            If n2 = 0 Then
                                n2 = elements(i_num_elem(i)).node1
                            Else
                                n3 = elements(i_num_elem(i)).node1
                                Exit For
                            End If
                        End If
                        If boundloops(iLoop).loop_nodes(i1) = elements(i_num_elem(i)).node2 Then
                            If n2 = 0 Then
                                n2 = elements(i_num_elem(i)).node2
                            Else
                                n3 = elements(i_num_elem(i)).node2
                                Exit For
                            End If
                        End If
                        If boundloops(iLoop).loop_nodes(i1) = elements(i_num_elem(i)).node3 Then
                            If n2 = 0 Then
                                n2 = elements(i_num_elem(i)).node3
                            Else
                                n3 = elements(i_num_elem(i)).node3
                                Exit For
                            End If
                        End If
                        If boundloops(iLoop).loop_nodes(i1) = elements(i_num_elem(i)).node4 Then
                            If n2 = 0 Then
                                n2 = elements(i_num_elem(i)).node4
                            Else
                                n3 = elements(i_num_elem(i)).node4
                                Exit For
                            End If
                        End If
                    End If
                Next i1
                If n1 > 0 And n2 > 0 And n3 > 0 Then
                    'Found 3 neibour points
                    'Define the new location:
                    xx1 = (nodes(n1).x + nodes(n2).x + nodes(n3).x) / 3
                    yy1 = (nodes(n1).y + nodes(n2).y + nodes(n3).y) / 3
                    ' All three nodes take the centroid; for example, (0, 0), (3, 0) and (0, 3)
                    ' give (1, 1). n2 and n3 are then removed, so n1 carries the new position.
                    nodes(n1).x = xx1
                    nodes(n1).y = yy1
                    nodes(n2).x = xx1
                    nodes(n2).y = yy1
                    nodes(n3).x = xx1
                    nodes(n3).y = yy1

                    ' The loop is retired with count 0 and a one-slot array. A later glueloop pass
                    ' that reaches it sees p = 0, and glueLoopNNodes then does nothing with it.
                    boundloops(iLoop).i_loop_nodes = 0
                    ReDim boundloops(iLoop).loop_nodes(1)
                    'Replace node n2 and n3 with n1 in elements list:
                    For rr = 1 To num_elements
                        ' n2 and n3 are redirected to n1 in every element, so no element refers to
                        ' them before they are dropped.
                        If elements(rr).node1 = n2 Or elements(rr).node1 = n3 Then elements(rr).node1 = n1
                        If elements(rr).node2 = n2 Or elements(rr).node2 = n3 Then elements(rr).node2 = n1
                        If elements(rr).node3 = n2 Or elements(rr).node3 = n3 Then elements(rr).node3 = n1
                        If elements(rr).node4 = n2 Or elements(rr).node4 = n3 Then elements(rr).node4 = n1
                    Next rr
                    'Remove this nodes
                    For rr = 1 To num_nodes
                        ' Reset to identity, so removed nodes keep their own number and only kept
                        ' nodes are renumbered below.
                        ar_nod(rr) = rr
                    Next rr
                    num_removed_nodes = 0
                    ' In-place compaction. Surviving nodes slide down to the next free slot, and
                    ' since the destination never exceeds the source, no unread node is
                    ' overwritten. For example, with 10 nodes, n2 = 4 and n3 = 7, node 5 becomes
                    ' 4, node 8 becomes 6 and num_nodes becomes 8.
                    For rr = 1 To num_nodes
                        If rr <> n2 And rr <> n3 Then
                            num_removed_nodes = num_removed_nodes + 1
                            nodes(num_removed_nodes) = nodes(rr).Clone
                            ar_nod(rr) = num_removed_nodes
                        End If
                    Next rr
                    ' The tail slots of nodes now hold stale copies; the loops in this module stop
                    ' at num_nodes.
                    num_nodes = num_removed_nodes

                    ' Corners are renumbered through the old-to-new map. This must come after the
                    ' compaction, or corners would point at the shifted slots.
                    For rr = 1 To num_elements
                        elements(rr).node1 = ar_nod(elements(rr).node1)
                        elements(rr).node2 = ar_nod(elements(rr).node2)
                        elements(rr).node3 = ar_nod(elements(rr).node3)
                        elements(rr).node4 = ar_nod(elements(rr).node4)
                    Next rr

                    '
                    For rr = 1 To num_boundloops
                        ' Every loop is renumbered, not just iLoop, because any loop may name
                        ' nodes whose index moved. iLoop itself now has count 0, so it is skipped.
                        q = boundloops(rr).i_loop_nodes

                        For j = 1 To q
                            boundloops(rr).loop_nodes(j) = ar_nod(boundloops(rr).loop_nodes(j))
                        Next j
                    Next rr

                    '
                    DisplayInformationByForm(num_nodes, num_elements, num_boundloops, nodes, elements, "Small Angle", boundloops, False, False, False, False, False)
                    ' One collapse per call. The counts in ar_num_elem describe the mesh before
                    ' the change and are not recomputed.
                    Exit For

                End If

            End If
        Next i

        ' Now find if N1 is connected with line N2_N!
        If ar_num_elem(1) > 1 And ar_num_elem(2) > 1 And ar_num_elem(3) > 1 And ar_num_elem(4) > 1 Then
            ' This block runs only when all four counts are above 1, so it never follows a
            ' collapse above, which needs a count of 1. Coordinates of loop positions 1 to 4 are
            ' read here, before any swap.
            xx1 = nodes(boundloops(iLoop).loop_nodes(1)).x
            yy1 = nodes(boundloops(iLoop).loop_nodes(1)).y

            xx2 = nodes(boundloops(iLoop).loop_nodes(2)).x
            yy2 = nodes(boundloops(iLoop).loop_nodes(2)).y

            xx3 = nodes(boundloops(iLoop).loop_nodes(3)).x
            yy3 = nodes(boundloops(iLoop).loop_nodes(3)).y

            a3 = nodes(boundloops(iLoop).loop_nodes(4)).x
            b3 = nodes(boundloops(iLoop).loop_nodes(4)).y

            ' The first test passes the segment from position 1 to position 4 and the segment from
            ' position 2 to position 3. When both returned values lie strictly between 0 and 1,
            ' one pair of neighbouring node numbers is swapped, chosen by which value is larger.
            If FindInterSection(xx1, yy1, a3, b3, xx2, yy2, xx3, yy3, a1, a2) Then
                If a1 > 0 And a1 < 1 And a2 > 0 And a2 < 1 Then
                    If a1 > a2 Then
                        FlipNodeN1_N2(boundloops(iLoop).loop_nodes(1), boundloops(iLoop).loop_nodes(2), num_elements, elements, _
                                      num_subregions, num_boundloops, boundloops)
                    Else
                        FlipNodeN1_N2(boundloops(iLoop).loop_nodes(4), boundloops(iLoop).loop_nodes(3), num_elements, elements, _
                                      num_subregions, num_boundloops, boundloops)
                    End If
                End If
            End If
            ' The second test passes segment 1–2 and segment 3–4 under the same rule. Both tests
            ' can act in one call, and the loop entries this one reads by position may already
            ' have been swapped by the first.
            If FindInterSection(xx1, yy1, xx2, yy2, xx3, yy3, a3, b3, a1, a2) Then
                If a1 > 0 And a1 < 1 And a2 > 0 And a2 < 1 Then
                    If a1 > a2 Then
                        FlipNodeN1_N2(boundloops(iLoop).loop_nodes(1), boundloops(iLoop).loop_nodes(4), num_elements, elements, _
                                      num_subregions, num_boundloops, boundloops)
                    Else
                        FlipNodeN1_N2(boundloops(iLoop).loop_nodes(2), boundloops(iLoop).loop_nodes(3), num_elements, elements, _
                                      num_subregions, num_boundloops, boundloops)
                    End If
                End If
            End If


        End If
    End Function
    ''' <summary>
    ''' Exchanges node numbers N1 and N2 everywhere: each element corner and each loop entry equal
    ''' to N1 becomes N2, and the reverse. Coordinates are untouched, so the two nodes trade places
    ''' in the connectivity. The ElseIf form matters: with two separate Ifs, a slot just changed
    ''' from N1 to N2 would be changed straight back. Always returns True.
    ''' </summary>
    Private Function FlipNodeN1_N2(N1 As Integer, N2 As Integer, ByRef num_elements As Integer, ByRef elements() As modDataStructures.Type_Element, ByRef num_subregions As Integer, _
                                   ByRef num_boundloops As Integer, ByRef boundloops() As modDataStructures.Type_BoundLoop) As Boolean

        Dim i As Integer
        Dim j As Integer
        For i = 1 To num_elements
            If elements(i).node1 = N1 Then
                elements(i).node1 = N2
            ElseIf elements(i).node1 = N2 Then
                elements(i).node1 = N1
            End If

            If elements(i).node2 = N1 Then
                elements(i).node2 = N2
            ElseIf elements(i).node2 = N2 Then
                elements(i).node2 = N1
            End If

            If elements(i).node3 = N1 Then
                elements(i).node3 = N2
            ElseIf elements(i).node3 = N2 Then
                elements(i).node3 = N1
            End If

            If elements(i).node4 = N1 Then
                elements(i).node4 = N2
            ElseIf elements(i).node4 = N2 Then
                elements(i).node4 = N1
            End If
        Next i
        ' Remove from boundloops:
        For i = 1 To num_boundloops
            ' Loop entries are exchanged the same way, so loops stay consistent with the elements.
            For j = 1 To boundloops(i).i_loop_nodes
                If boundloops(i).loop_nodes(j) = N1 Then
                    boundloops(i).loop_nodes(j) = N2
                ElseIf boundloops(i).loop_nodes(j) = N2 Then
                    boundloops(i).loop_nodes(j) = N1
                End If
            Next j
        Next i
        Return True
    End Function
    '------------------------------------------------------------
    Function glueLoopNNodes(iLoop As Integer, ByRef num_points As Integer, ByRef points() As modDataStructures.Type_Point, _
                        ByRef num_entities As Integer, ByRef entities1() As modDataStructures.Type_Entity1, ByRef num_nodes As Integer, _
                        ByRef nodes() As modDataStructures.Type_Node, ByRef num_elements As Integer, _
                        ByRef elements() As modDataStructures.Type_Element, ByRef num_subregions As Integer, _
                        ByRef num_boundloops As Integer, ByRef boundloops() As modDataStructures.Type_BoundLoop) As Boolean


        ' Handles a short loop of any size other than four; glueloop sends loops of at most six
        ' entries here, including emptied ones. It counts the element corner slots referring to
        ' each loop node, then walks consecutive pairs, wrapping from the last entry to the first.
        ' The first pair whose nodes both have a count of 1 is merged at their midpoint. The loop
        ' is then emptied, n2 is redirected to n1 and removed from the nodes array, and all
        ' elements and loops are renumbered. At most one pair is merged per call, and the result
        ' is never assigned, so it returns False.
        Dim i, i1 As Integer
        Dim ii As Integer
        Dim num_removed_nodes As Integer
        Dim ar_nod() As Integer
        Dim nn As Integer
        Dim ar_num_elem() As Integer
        Dim ar_i_num_elem() As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim i2 As Integer
        Dim xx1 As Double
        Dim yy1 As Double
        Dim bb As Integer




        '----------------
        ReDim ar_nod(num_nodes)
        For i = 1 To num_nodes
            ar_nod(i) = i
        Next i
        ' nn is fixed before any change, and slot i of both arrays belongs to loop position i. For
        ' an emptied loop nn is 0 and nothing below runs.
        nn = boundloops(iLoop).i_loop_nodes
        ReDim ar_num_elem(nn)
        ReDim ar_i_num_elem(nn)
        For i = 1 To boundloops(iLoop).i_loop_nodes
            For i1 = 1 To num_elements
                If elements(i1).node1 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    ar_i_num_elem(i) = i1
                End If
                If elements(i1).node2 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    ar_i_num_elem(i) = i1
                End If
                If elements(i1).node3 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    ar_i_num_elem(i) = i1
                End If
                If elements(i1).node4 = boundloops(iLoop).loop_nodes(i) Then
                    ar_num_elem(i) = ar_num_elem(i) + 1
                    ar_i_num_elem(i) = i1
                End If

            Next i1
        Next i
        '
        For i = 1 To nn
            n1 = boundloops(iLoop).loop_nodes(i)

            ' The successor wraps; for nn = 6, position 6 pairs with position 1.
            i2 = i + 1
            If i2 > nn Then
                i2 = 1
            End If
            n2 = boundloops(iLoop).loop_nodes(i2)
            ' For example, counts [2, 1, 1, 3, 2, 2] select positions 2 and 3. Counts with no two
            ' adjacent 1s merge nothing.
            If ar_num_elem(i) = 1 And ar_num_elem(i2) = 1 Then
                ' Then the node n1 and n2 are in only one element
                'and we can glue them together:
                'New coordinate:
                xx1 = (nodes(n1).x + nodes(n2).x) / 2
                ' Both nodes take the midpoint; for example, (0, 0) and (2, 4) give (1, 2).
                yy1 = (nodes(n1).y + nodes(n2).y) / 2
                nodes(n1).x = xx1
                nodes(n1).y = yy1
                nodes(n2).x = xx1
                nodes(n2).y = yy1
                ' Count 0 with a one-slot array retires the loop. glueloop's repeat test and angle
                ' search pass over count-0 loops.
                boundloops(iLoop).i_loop_nodes = 0
                ReDim boundloops(iLoop).loop_nodes(1)
                ' Only n2 is redirected; n1 survives and carries the midpoint.
                For bb = 1 To num_elements
                    '   Replace n2 with n1 :
                    If elements(bb).node1 = n2 Then
                        elements(bb).node1 = n1
                    End If
                    If elements(bb).node2 = n2 Then
                        elements(bb).node2 = n1
                    End If
                    If elements(bb).node3 = n2 Then
                        elements(bb).node3 = n1
                    End If
                    If elements(bb).node4 = n2 Then
                        elements(bb).node4 = n1
                    End If

                Next bb
                ' remove n2 from the list of nodes:
                ReDim ar_nod(num_nodes)
                ' Identity map first, so only kept nodes receive new numbers.
                For i1 = 1 To num_nodes
                    ar_nod(i1) = i1
                Next i1

                num_removed_nodes = 0
                ' Compaction as in glueLoop4Nodes. For example, with 8 nodes and n2 = 3, nodes 4
                ' to 8 become 3 to 7 and num_nodes becomes 7.
                For i1 = 1 To num_nodes
                    If i1 <> n2 Then
                        num_removed_nodes = num_removed_nodes + 1
                        nodes(num_removed_nodes) = nodes(i1).Clone
                        ar_nod(i1) = num_removed_nodes
                    End If
                Next i1
                num_nodes = num_removed_nodes


                '                re-assign all nodes in boundloops() and elements()
                '                to the new array:
                For bb = 1 To num_elements
                    ' n2 no longer appears in any element, so its unchanged map entry is not
                    ' reached here.
                    elements(bb).node1 = ar_nod(elements(bb).node1)
                    elements(bb).node2 = ar_nod(elements(bb).node2)
                    elements(bb).node3 = ar_nod(elements(bb).node3)
                    elements(bb).node4 = ar_nod(elements(bb).node4)
                Next bb

                '
                For bb = 1 To num_boundloops
                    ' Read per loop because the counts differ; iLoop now has 0 entries.
                    ii = boundloops(bb).i_loop_nodes

                    For i1 = 1 To ii
                        boundloops(bb).loop_nodes(i1) = _
                           ar_nod(boundloops(bb).loop_nodes(i1))
                    Next i1
                Next bb

                '
                DisplayInformationByForm(num_nodes, num_elements, num_boundloops, nodes, elements, "Small Angle", boundloops, False, False, False, False, False)
                ' Stops after the first merge, because the counts gathered above no longer match
                ' the changed mesh.
                Exit For
            End If
        Next i

    End Function
    '-----------------------------------------------------------------------------------
    Private Function MergeN1_N2_In_iLoop(nn1 As Integer, ByVal nn2 As Integer, iloop As Integer, _
                                         ByRef num_nodes As Integer, ByRef nodes() As modDataStructures.Type_Node, ByRef num_elements As Integer, _
                                         ByRef elements() As modDataStructures.Type_Element, ByRef num_boundloops As Integer, _
                                         ByRef boundloops() As modDataStructures.Type_BoundLoop) As Boolean

        ' Merges node nn2 into nn1. Both move to their midpoint and loop iloop is emptied. Element
        ' corners naming nn2 are redirected to nn1, nn2 is removed by in-place compaction, and all
        ' elements and loops are renumbered. The mesh is shown through DisplayInformationByForm
        ' before and after. The result is never assigned, so it returns False.
        DisplayInformationByForm(num_nodes, num_elements, num_boundloops, nodes, elements, "Before Merging", boundloops, False, False, False, False, False)
        Dim num_removed_nodes As Integer
        Dim ar_nod() As Integer
        Dim i, i1 As Integer
        Dim j As Integer
        Dim x1 As Double
        Dim y1 As Double


        ReDim ar_nod(num_nodes)
        For i = 1 To num_nodes
            ar_nod(i) = i
        Next i

        ' Midpoint of the pair; for example, (1, 1) and (3, 5) give (2, 3).
        x1 = (nodes(nn1).x + nodes(nn2).x) / 2
        y1 = (nodes(nn1).y + nodes(nn2).y) / 2

        nodes(nn1).x = x1
        nodes(nn1).y = y1
        nodes(nn2).x = x1
        nodes(nn2).y = y1

        ' Retires the loop with count 0.
        boundloops(iloop).i_loop_nodes = 0
        ReDim boundloops(iloop).loop_nodes(1)

        For i1 = 1 To num_elements
            '   Replace n2 in elements with n1 :
            If elements(i1).node1 = nn2 Then
                elements(i1).node1 = nn1
            End If
            If elements(i1).node2 = nn2 Then
                elements(i1).node2 = nn1
            End If
            If elements(i1).node3 = nn2 Then
                elements(i1).node3 = nn1
            End If
            If elements(i1).node4 = nn2 Then
                elements(i1).node4 = nn1
            End If
        Next i1

        ' remove n2 from the list of nodes:
        For i = 1 To num_nodes
            ' The map is still identity here; the removed nn2 keeps its own number.
            ar_nod(i) = i
        Next i

        num_removed_nodes = 0
        ' For example, with 6 nodes and nn2 = 2, nodes 3 to 6 become 2 to 5 and num_nodes becomes
        ' 5.
        For i = 1 To num_nodes
            If i <> nn2 Then
                num_removed_nodes = num_removed_nodes + 1
                nodes(num_removed_nodes) = nodes(i).Clone
                ar_nod(i) = num_removed_nodes
            End If
        Next i

        num_nodes = num_removed_nodes

        '                re-assign all nodes in boundloops() and elements()
        '                to the new array:


        For i = 1 To num_elements
            ' Must follow the compaction so that corners point at the new slots.
            elements(i).node1 = ar_nod(elements(i).node1)
            elements(i).node2 = ar_nod(elements(i).node2)
            elements(i).node3 = ar_nod(elements(i).node3)
            elements(i).node4 = ar_nod(elements(i).node4)
        Next i

        '
        For i = 1 To num_boundloops
            For j = 1 To boundloops(i).i_loop_nodes
                boundloops(i).loop_nodes(j) = ar_nod(boundloops(i).loop_nodes(j))
            Next j
        Next i

        '
        DisplayInformationByForm(num_nodes, num_elements, num_boundloops, nodes, elements, "After Merging", boundloops, False, False, False, False, False)
    End Function

    '==========================================================================================
    Private Enum disappear
        ''' <summary>
        ''' Tells glueloop which node of a chosen pair it deletes after a merge: none, the angle
        ''' node at position m, or its closest partner at position j1.
        ''' </summary>
        NONE_DISAPPEARS = 0
        I_DISAPPEARS = 1
        J_CLOSEST_DISAPPEARS = 2
    End Enum

    ''' <summary>
    ''' Main routine. It trims repeated closing entries, then makes passes over the loops. Loops of
    ''' at most six entries go to glueLoop4Nodes or glueLoopNNodes. Longer loops are searched for a
    ''' node on a nearly straight run whose closest non-neighbouring loop node is near enough to
    ''' merge. A merge splits the loop, deletes one node, renumbers everything, calls smallan1 and
    ''' restarts the pass. After the passes, elements with coinciding diagonal corners are deleted,
    ''' and glueLoop2 runs. Returns False only on the errors reported through messegef; those jump
    ''' to 102 and skip the later steps.
    ''' </summary>
    Function glueloop(ByRef num_points As Integer, ByRef points() As modDataStructures.Type_Point, _
                      ByRef num_entities As Integer, ByRef entities1() As modDataStructures.Type_Entity1, _
                      ByRef num_nodes As Integer, ByRef nodes() As modDataStructures.Type_Node, _
                      ByRef num_elements As Integer, ByRef elements() As modDataStructures.Type_Element,
                      ByRef num_subregions As Integer, ByRef num_boundloops As Integer, _
                      ByRef boundloops() As modDataStructures.Type_BoundLoop) As Boolean
        ' Return false if error occured
        Dim j1 As Integer
        Dim i As Integer
        Dim m As Integer
        Dim n As Integer
        Dim j, k, l As Integer
        Dim disappear_flag As disappear
        Dim den_i_loop_nodes As Integer
        Dim d, dd As Double
        Dim iglued As Integer
        Dim j_low_loop As Integer
        Dim j_up_loop As Integer
        Dim p As Integer
        Dim de As Double
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim s As Boolean
        Dim s1 As Boolean
        Dim iq As modDataStructures.Type_Point
        Dim ir As modDataStructures.Type_Point
        Dim aq As modDataStructures.Type_Point
        Dim dline As modDataStructures.Type_Point
        Dim ra As modDataStructures.Type_Point
        Dim pm As modDataStructures.Type_Point
        Dim pj1 As modDataStructures.Type_Point
        Dim seg_start As modDataStructures.Type_Point
        Dim seg_end As modDataStructures.Type_Point
        Dim aw() As Integer
        Dim ax() As Double
        Dim ii() As Boolean
        Dim na() As Integer
        Dim loop_disappeared() As Boolean
        Dim j3 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim ar_ind As Integer
        Dim new_num_nodes As Integer
        Dim num_removed_nodes As Integer
        Dim i1 As Integer
        Dim k1 As Integer
        Dim j1_next As Integer
        Dim j1_prev As Integer
        Dim dist As Double 'distance between the change node n1 and the closest
        Dim mn As Integer
        Dim r As Integer
        Dim r1, r2, r3, r4 As Integer
        Dim e As Integer
        Dim i_ent As Integer
        Dim j5 As Integer
        Dim nelem As Integer
        Dim j6 As Integer

        ' to check if boundloop(iLoop) has l with l[1]=l[l]
        For i = 1 To num_boundloops
            ' A loop stored with its first node repeated at the end is shortened by one; for
            ' example, [5, 6, 7, 5] with count 4 becomes count 3.
            Dim ni As Integer = boundloops(i).i_loop_nodes
            If boundloops(i).loop_nodes(1) = boundloops(i).loop_nodes(ni) Then
                Dim nni As Integer = boundloops(i).i_loop_nodes - 1
                boundloops(i).i_loop_nodes = nni
                'The first node is repeated. Reduce the number of i_loop_nodes by 1
                boundloops(i).loop_nodes(ni) = 0
            End If
        Next i

        ' Stays True unless an error branch sets it to False.
        glueloop = True
        ReDim na(0)
        ReDim loop_disappeared(0)
        ReDim ii(0)
        ReDim aw(0)
        ReDim ax(0)

        ' na is the old-to-new node map and starts as identity. A merge first stores the
        ' survivor's old index for the node being deleted. The compaction then overwrites the
        ' entries of kept nodes with their new indices.
        ReDim na(num_nodes)
        ' One flag per possible loop. The count may grow to 25 loops per subregion, the same limit
        ' checked before each split.
        ReDim loop_disappeared(num_subregions * 25 + 1)
        For i = 1 To num_nodes
            na(i) = i
        Next i
        For i = 1 To (num_subregions * 25)
            loop_disappeared(i) = False
        Next i

        '
        ' Check changing the sequence of loops: instead of going to the bigger index,
        ' go toward smaller index
        iglued = 0
        ' j_low_loop holds the loop count at the start of a pass, and j_up_loop the count at the
        ' start of the previous pass; both start equal.
        j_low_loop = num_boundloops

        j_up_loop = num_boundloops
        '
100:
        ' Each pass sets j_low_loop to num_boundloops before scanning. num_boundloops only grows
        ' in branches that jump back to 100, so a pass that completes the For loop also ends the
        ' Do. GoTo 100 is what starts another pass.
        Do
            iglued = iglued + 1
            ' Keep checking the sequence of loops: instead of going to the bigger index,
            ' go toward smaller index
            j_up_loop = j_low_loop

            j_low_loop = num_boundloops
            '
            'See if there are boundloops with rotating angle near PI:
            For j = 1 To num_boundloops
                ' On a restarted pass, loops numbered up to the previous pass's count that were
                ' scanned without a merge (flag still True) are skipped. Loop j after a merge
                ' (flag reset), new loops from splits and loops not yet reached are scanned.
                If iglued > 1 And loop_disappeared(j) And j <= j_up_loop Then GoTo 3777
                n = boundloops(j).i_loop_nodes
                ' The repeat test is redone on every pass because a split can leave the two merged
                ' nodes at both ends of the new loop. After renumbering they share one number, so
                ' a loop like [3, 4, 5, 6, 3] is cut to four entries.
                If n > 0 Then 'Check if boundloops(j).loop_nodes(1)=boundloops(j).loop_nodes(i_loop_nodes)
                    If boundloops(j).loop_nodes(1) = boundloops(j).loop_nodes(n) Then
                        boundloops(j).i_loop_nodes = boundloops(j).i_loop_nodes - 1
                        boundloops(j).loop_nodes(n) = 0
                        'The first node is repeated. Reduce the number of i_loop_nodes by 1
                    End If
                End If
                '
                loop_disappeared(j) = True
                ' p is the loop's count after trimming.
                p = boundloops(j).i_loop_nodes

                ' Short loops, including emptied ones with p = 0, get no straight-run search. p =
                ' 4 goes to glueLoop4Nodes and any other p up to 6 goes to glueLoopNNodes;
                ' scanning then moves to the next loop.
                If p <= 6 Then

                    If p = 4 Then
                        glueLoop4Nodes(j, num_points, points, num_entities, entities1, num_nodes, nodes, num_elements, elements, num_subregions, num_boundloops, boundloops)
                    Else
                        glueLoopNNodes(j, num_points, points, num_entities, entities1, num_nodes, nodes, num_elements, elements, num_subregions, num_boundloops, boundloops)
                    End If
                    GoTo 3777
                End If

                '
                ReDim aw(p + 1)
                ' aw is a 1-based copy of the loop. It stays fixed while positions are compared,
                ' even though boundloops(j) is rewritten during a split.
                For m = 1 To p
                    aw(m) = boundloops(j).loop_nodes(m)
                Next m
                '
                ReDim ax(p + 1)
                ReDim ii(p + 1)

                ' The angle at each position comes from d_angle with the node, its successor k1
                ' and its predecessor l, wrapping at both ends.
                For m = 1 To p
                    ' in this loop we first determine the angle at each node:
                    If m = 1 Then
                        k1 = 2
                        l = p
                    End If
                    If m = p Then
                        k1 = 1
                        l = p - 1
                    End If
                    If m > 1 And m < p Then
                        k1 = m + 1
                        l = m - 1
                    End If
                    '----- One can change that pi to smaller value
                    ax(m) = d_angle(nodes(aw(m)).x, nodes(aw(m)).y, nodes(aw(k1)).x, nodes(aw(k1)).y, nodes(aw(l)).x, nodes(aw(l)).y)


                    ' Values no more than 1e-6 above PI are clamped to PI, so rounding on a
                    ' straight run reads as exactly 180 degrees.
                    If (ax(m) <= PI + 0.000001 And ax(m) > PI) Then ax(m) = PI
                    ' ii(m) marks position m as still a candidate; a rejection clears it for the
                    ' rest of this loop's scan.
                    ii(m) = True
                Next m
                '
                '----- Establish limits for the degree of the opening to be called sharp
                '
856:
                ' Candidate search. A rejection clears ii(m) and jumps back to 856, restarting at
                ' m = 1. Each restart has cleared one more flag, so a loop of p entries restarts
                ' at most p times before it reaches 3777.
                For m = 1 To p
                    If ii(m) Then
                        For e = 1 To p
                            If ii(e) Then GoTo 3242
                        Next e
                        GoTo 3777
3242:
                        ' c is the angle at m, b the angle at its predecessor and a the angle at
                        ' its successor, wrapping at both ends.
                        c = ax(m)
                        If m = 1 Then
                            b = ax(p)
                        Else
                            b = ax(m - 1)
                        End If
                        ' A node qualifies only when all three angles lie strictly inside the
                        ' window. For example, 175, 182 and 190 degrees pass, but 175, 182 and 155
                        ' fail.
                        If m = p Then a = ax(1) Else a = ax(m + 1)
                        '---------------- Found the minimal condition to call it 'Sharp opening'
                        If (c * 180 / PI > ANGLE_LOWER_LIMIT And c * 180 / PI < ANGLE_UPPER_LIMIT And
                            b * 180 / PI > ANGLE_LOWER_LIMIT And b * 180 / PI < ANGLE_UPPER_LIMIT And
                            a * 180 / PI > ANGLE_LOWER_LIMIT And a * 180 / PI < ANGLE_UPPER_LIMIT) Then
                            '----------------
                            '---------------- CASE IN WHICH WE HAVE to glue two boundloops together ---------------

                            If m = 1 Then
                                k1 = 2
                                l = p
                            End If
                            If m = p Then
                                k1 = 1
                                l = p - 1
                            End If
                            If m > 1 And m < p Then
                                k1 = m + 1
                                l = m - 1
                            End If
                            ' i2 is two positions ahead and i3 two positions back, both wrapping.
                            ' For p = 10: m = 1 gives 3 and 9, m = 9 gives 1 and 7, and m = 10
                            ' gives 2 and 8. These positions and the direct neighbours are left
                            ' out of the closest-node search.
                            If m > 2 And m < p - 1 Then
                                i2 = m + 2
                                i3 = m - 2
                            End If
                            If m = 2 Then
                                i2 = 4
                                i3 = p
                            End If
                            If m = 1 Then
                                i2 = 3
                                i3 = p - 1
                            End If
                            If m = p - 1 Then
                                i2 = 1
                                i3 = p - 3
                            End If
                            If m = p Then
                                i2 = 2
                                i3 = p - 2
                            End If
                            '--------------- SELECTED THE NODE OF THE CHANGING ANGLE:
                            a = nodes(aw(k1)).y - nodes(aw(m)).y
                            ' a and b are reused as scratch for edge components; dd is the length
                            ' of the edge to the successor and d the length of the edge to the
                            ' predecessor.
                            b = nodes(aw(k1)).x - nodes(aw(m)).x
                            dd = Hypot(a, b)
                            b = nodes(aw(l)).y - nodes(aw(m)).y
                            a = nodes(aw(l)).x - nodes(aw(m)).x
                            d = Hypot(b, a)
                            ' de is the shorter of the two edges at m. For example, lengths 1.0
                            ' and 0.8 give de = 0.8, so the closest node must lie within 0.48 to
                            ' be merged.
                            If dd < d Then de = dd Else de = d
                            ' Finds the loop node closest to m, leaving out m, its two neighbours
                            ' and its two second neighbours. On ties, the first position found is
                            ' kept.
                            dist = 1.0E+32
                            j1 = 0
                            mn = p
                            For e = 1 To mn
                                If e = m Or e = k1 Or e = l Or e = i2 Or e = i3 Then Continue For
                                a = nodes(aw(e)).y - nodes(aw(m)).y
                                b = nodes(aw(e)).x - nodes(aw(m)).x
                                d = Hypot(a, b)
                                If dist > d Then
                                    dist = d
                                    j1 = e 'the closest node.
                                End If
                            Next e
                            ' Reported as an internal error; the routine leaves through 102 with
                            ' False.
                            If dist > 1.0E+31 Or j1 = 0 Then
                                messegef(" Internal error in \nglueloop(). Stop.\n")
                                glueloop = False
                                GoTo 102
                            End If
                            '
                            If dist > 0.6 * de Then
                                ' The partner is too far away compared with the local edge length,
                                ' so m stops being a candidate.
                                ii(m) = False
                                GoTo 856
                            End If
                            '---------------------------- Check if both nodes belong to the same element. If yes,
                            '                                   just continue and check the next
                            If j1 > m Then
                                r = j1 - m
                            Else
                                r = m - j1
                            End If
                            ' Only an even step between the two positions is accepted. For
                            ' example, m = 3 with j1 = 9 (step 6) passes, and j1 = 8 (step 5) is
                            ' rejected. With step r, the split below leaves loops of r and p − r
                            ' distinct nodes, so an even p stays even in both.
                            If (r \ 2) * 2 <> r Then 'the nodes belong to different elements
                                ii(m) = False
                                GoTo 856
                            End If
                            ' The pair is rejected when any element already has both nodes as
                            ' corners.
                            For i = 1 To num_elements
                                s = False
                                s1 = False
                                r1 = elements(i).node1
                                r2 = elements(i).node2
                                r3 = elements(i).node3
                                r4 = elements(i).node4
                                If aw(m) = r1 Or aw(m) = r2 Or aw(m) = r3 Or aw(m) = r4 Then s = True
                                If aw(j1) = r1 Or aw(j1) = r2 Or aw(j1) = r3 Or aw(j1) = r4 _
                                  Then s1 = True
                                If s1 And s Then
                                    ii(m) = False
                                    GoTo 856
                                End If
                            Next i
                            ' Check if one of the nodes contained in the boundary loop:
                            If j1 = 1 Then j1_next = 2 : j1_prev = p
                            ' Loop neighbours of j1, wrapping at both ends; the crossing checks
                            ' below use them.
                            If j1 = p Then j1_next = 1 : j1_prev = p - 1
                            If j1 > 1 And j1 < p Then j1_next = j1 + 1 : j1_prev = j1 - 1
                            '---------------------------------------------------
                            disappear_flag = disappear.NONE_DISAPPEARS

                            ' Four cases, depending on whether each node is marked
                            ' BELONGS_TO_SUBREGION. A node without that mark keeps its place and
                            ' absorbs the other. Two unmarked nodes are never merged.
                            If nodes(aw(m)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And
                               nodes(aw(j1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Then
                                ' The merge point is the midpoint. a and b keep the same
                                ' coordinates for the moves made after the checks.
                                iq.x = (nodes(aw(m)).x + nodes(aw(j1)).x) / 2
                                a = (nodes(aw(m)).x + nodes(aw(j1)).x) / 2
                                iq.y = (nodes(aw(m)).y + nodes(aw(j1)).y) / 2
                                b = (nodes(aw(m)).y + nodes(aw(j1)).y) / 2
                                ir.x = nodes(aw(k1)).x
                                ir.y = nodes(aw(k1)).y
                                aq.x = nodes(aw(l)).x
                                aq.y = nodes(aw(l)).y
                                dline.x = nodes(aw(j1_next)).x
                                dline.y = nodes(aw(j1_next)).y
                                ra.x = nodes(aw(j1_prev)).x
                                ra.y = nodes(aw(j1_prev)).y
                                '
                                For i_ent = 1 To num_entities
                                    ' The four new edges from the midpoint to the neighbours of m
                                    ' and of j1 must not cross any entity's segment, taken from
                                    ' its start point to its end point. One crossing rejects m.
                                    seg_start = points(entities1(i_ent).i_start_point).Clone
                                    seg_end = points(entities1(i_ent).i_end_point).Clone
                                    If cross_2a(iq, ir, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                    If cross_2a(iq, aq, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                    If cross_2a(iq, dline, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                    If cross_2a(iq, ra, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                Next i_ent
                                ' aw(j1) will be deleted. na points it at the survivor's old index
                                ' until the compaction resolves it.
                                disappear_flag = disappear.J_CLOSEST_DISAPPEARS '= 2
                                na(aw(j1)) = aw(m)
                                nodes(aw(m)).x = a
                                nodes(aw(m)).y = b
                                nodes(aw(j1)).x = a
                                nodes(aw(j1)).y = b
                            ElseIf nodes(aw(m)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And
                                   Not (nodes(aw(j1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                                ' m moves onto j1, so only the edges from j1's position to m's
                                ' neighbours are new, and only those are checked.
                                pj1.x = nodes(aw(j1)).x
                                pj1.y = nodes(aw(j1)).y
                                ir.x = nodes(aw(k1)).x
                                ir.y = nodes(aw(k1)).y
                                aq.x = nodes(aw(l)).x
                                aq.y = nodes(aw(l)).y
                                For i_ent = 1 To num_entities
                                    seg_start = points(entities1(i_ent).i_start_point).Clone
                                    seg_end = points(entities1(i_ent).i_end_point).Clone
                                    If cross_2a(pj1, ir, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                    If cross_2a(pj1, aq, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                Next i_ent
                                ' Here the angle node aw(m) is the one deleted. Before that, it
                                ' takes j1's position, subregion mark and name.
                                disappear_flag = disappear.I_DISAPPEARS '=1
                                na(aw(m)) = aw(j1)
                                nodes(aw(m)).x = nodes(aw(j1)).x
                                nodes(aw(m)).y = nodes(aw(j1)).y
                                nodes(aw(m)).belongs_to = nodes(aw(j1)).belongs_to

                                StrCpy(nodes(aw(m)).name, nodes(aw(j1)).name)
                            ElseIf Not (nodes(aw(m)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And
                                   nodes(aw(j1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Then
                                ' Mirror case: j1 moves onto m, so the new edges run from m's
                                ' position to j1's neighbours.
                                pm.x = nodes(aw(m)).x
                                pm.y = nodes(aw(m)).y
                                dline.x = nodes(aw(j1_next)).x
                                dline.y = nodes(aw(j1_next)).y
                                ra.x = nodes(aw(j1_prev)).x
                                ra.y = nodes(aw(j1_prev)).y
                                For i_ent = 1 To num_entities
                                    seg_start = points(entities1(i_ent).i_start_point).Clone
                                    seg_end = points(entities1(i_ent).i_end_point).Clone
                                    If cross_2a(pm, dline, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                    If cross_2a(pm, ra, seg_start, seg_end) Then
                                        ii(m) = False
                                        GoTo 856
                                    End If
                                Next i_ent
                                disappear_flag = disappear.J_CLOSEST_DISAPPEARS '= 2
                                na(aw(j1)) = aw(m)
                                nodes(aw(j1)).x = nodes(aw(m)).x
                                nodes(aw(j1)).y = nodes(aw(m)).y
                                nodes(aw(j1)).belongs_to = nodes(aw(m)).belongs_to
                                StrCpy(nodes(aw(j1)).name, nodes(aw(m)).name)
                            ElseIf Not (nodes(aw(m)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And
                                   Not (nodes(aw(j1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                                ' Neither node belongs to a subregion, so nothing merges and m is
                                ' rejected.
                                disappear_flag = disappear.NONE_DISAPPEARS '= 0
                                ii(m) = False
                                GoTo 856
                            End If
                            '
                            '
                            '  nodes(aw(m).. nodes(aw(j1) will be in the new loop
                            If j1 > m Then


                                '  Read nodes from m to j1
                                num_boundloops = num_boundloops + 1
                                ' The split adds a loop. loop_disappeared holds flags for at most
                                ' 25 loops per subregion, so exceeding that is reported as an
                                ' internal error.
                                If num_boundloops > (25 * num_subregions) Then
                                    messegef(" Internal error (code 5) in " &
                                             "glueloop(). Stop.\n")
                                    glueloop = False
                                    GoTo 102
                                End If

                                ' Case j1 > m: positions m to j1 go to the new loop. For example,
                                ' p = 10, m = 3 and j1 = 7 give positions [3, 4, 5, 6, 7]. Its two
                                ' ends become one node, so a later pass trims the loop to four
                                ' entries.
                                Dim i_dest_array As Integer = 0

                                For i1 = m To j1
                                    i_dest_array = i_dest_array + 1
                                    boundloops(num_boundloops).loop_nodes(i_dest_array) = aw(i1)
                                Next i1
                                boundloops(num_boundloops).i_loop_nodes = i_dest_array
                                ' The new loop takes its region index, ref and subregion name from
                                ' loop j.
                                boundloops(num_boundloops).ireg = boundloops(j).ireg
                                ' New boundloop is in the same subregion as j-th loop:
                                boundloops(num_boundloops).ref = boundloops(j).ref
                                StrCpy(boundloops(num_boundloops).subregion_name, boundloops(j).subregion_name)
                                ' assign remaining nodes to the j boundloop
                                i_dest_array = 0
                                ' Loop j keeps positions 1 to m and j1+1 to p, which is [1, 2, 3,
                                ' 8, 9, 10] in the example above. aw(m) stays in loop j and aw(j1)
                                ' leaves it.
                                For i1 = 1 To p
                                    If i1 <= m Or i1 > j1 Then
                                        i_dest_array = i_dest_array + 1
                                        boundloops(j).loop_nodes(i_dest_array) = aw(i1)
                                    End If

                                Next i1
                                boundloops(j).i_loop_nodes = i_dest_array
                                'Remove j_closest node if it removed
                                If disappear_flag <> disappear.I_DISAPPEARS Then
                                    ' Element corners naming the node to delete are redirected to
                                    ' the survivor before the compaction. j3 is the old index of
                                    ' the node being deleted.
                                    If disappear_flag = disappear.J_CLOSEST_DISAPPEARS Then
                                        j3 = aw(j1)
                                        For i1 = 1 To num_elements
                                            If elements(i1).node1 = j3 Then elements(i1).node1 = aw(m)
                                            If elements(i1).node2 = j3 Then elements(i1).node2 = aw(m)
                                            If elements(i1).node3 = j3 Then elements(i1).node3 = aw(m)
                                            If elements(i1).node4 = j3 Then elements(i1).node4 = aw(m)
                                        Next i1
                                    End If
                                Else
                                    ' I_DISAPPEARS: corners naming aw(m) move to aw(j1), and aw(m)
                                    ' is the node deleted.
                                    ar_ind = aw(m)
                                    For i1 = 1 To num_elements
                                        If elements(i1).node1 = ar_ind Then elements(i1).node1 = aw(j1)
                                        If elements(i1).node2 = ar_ind Then elements(i1).node2 = aw(j1)
                                        If elements(i1).node3 = ar_ind Then elements(i1).node3 = aw(j1)
                                        If elements(i1).node4 = ar_ind Then elements(i1).node4 = aw(j1)
                                    Next i1
                                    j3 = ar_ind
                                End If
                                'Remove node =j3

                                new_num_nodes = 0
                                ' In-place compaction that drops j3; na(i1) becomes the new index
                                ' of each kept node.
                                For i1 = 1 To num_nodes
                                    If i1 <> j3 Then
                                        new_num_nodes = new_num_nodes + 1
                                        nodes(new_num_nodes) = nodes(i1).Clone
                                        na(i1) = new_num_nodes
                                    End If
                                Next i1
                                num_nodes = new_num_nodes
                                ' na(j3) held the survivor's old index, so looking that up again
                                ' gives the survivor's new index, and loop entries still naming j3
                                ' follow the survivor. For example, j3 = 4 with survivor 9 among
                                ' 10 nodes: na(9) becomes 8, so na(4) becomes 8.
                                na(j3) = na(na(j3))
                                '

                                For i1 = 1 To num_elements
                                    ' Elements no longer name j3 after the redirect above, so this
                                    ' step only shifts indices.
                                    elements(i1).node1 = na(elements(i1).node1)
                                    elements(i1).node2 = na(elements(i1).node2)
                                    elements(i1).node3 = na(elements(i1).node3)
                                    elements(i1).node4 = na(elements(i1).node4)
                                Next i1

                                '
                                For i1 = 1 To num_boundloops
                                    ' All loops, both halves of the split included, are renumbered
                                    ' through na. Entries naming j3 land on the survivor.
                                    den_i_loop_nodes = boundloops(i1).i_loop_nodes
                                    For i = 1 To den_i_loop_nodes
                                        boundloops(i1).loop_nodes(i) = na(boundloops(i1).loop_nodes(i))
                                    Next i
                                Next i1
                            Else
                                '  Read nodes from j1+1 to m
                                num_boundloops = num_boundloops + 1
                                If num_boundloops > (25 * num_subregions) Then
                                    messegef(" Internal error (code 5) in " &
                                             "glueloop(). Stop.\n")
                                    glueloop = False
                                    GoTo 102
                                End If

                                Dim i_dest_array As Integer = 0
                                ' Case j1 < m: positions j1+1 to m form the new loop. For example,
                                ' p = 10, m = 8 and j1 = 4 give positions [5, 6, 7, 8].
                                For i1 = (j1 + 1) To m
                                    i_dest_array = i_dest_array + 1
                                    boundloops(num_boundloops).loop_nodes(i_dest_array) = aw(i1)
                                Next i1
                                ' j1+1 to m -> num_boundloops
                                boundloops(num_boundloops).i_loop_nodes = i_dest_array
                                boundloops(num_boundloops).ireg = boundloops(j).ireg
                                'New boundloop is in the same subregion as j-th loop:
                                boundloops(num_boundloops).ref = boundloops(j).ref
                                StrCpy(boundloops(num_boundloops).subregion_name, boundloops(j).subregion_name)
                                ' assign remaining nodes to the j boundloop
                                i_dest_array = 0
                                For i1 = 1 To p
                                    ' Loop j keeps positions below j1 and from m onward, which is
                                    ' [1, 2, 3, 8, 9, 10] in the example. aw(j1) ends up in
                                    ' neither loop, while aw(m) ends up in both.
                                    If i1 < j1 Or i1 >= m Then
                                        i_dest_array = i_dest_array + 1
                                        boundloops(j).loop_nodes(i_dest_array) = aw(i1)
                                    End If
                                Next i1
                                boundloops(j).i_loop_nodes = i_dest_array
                                'Remove j_closest node if it removed
                                If disappear_flag <> disappear.I_DISAPPEARS Then
                                    ' Same node redirect as in the j1 > m branch.
                                    If disappear_flag = disappear.J_CLOSEST_DISAPPEARS Then
                                        j3 = aw(j1)
                                        For i1 = 1 To num_elements
                                            If elements(i1).node1 = j3 Then elements(i1).node1 = aw(m)
                                            If elements(i1).node2 = j3 Then elements(i1).node2 = aw(m)
                                            If elements(i1).node3 = j3 Then elements(i1).node3 = aw(m)
                                            If elements(i1).node4 = j3 Then elements(i1).node4 = aw(m)
                                        Next i1
                                    End If
                                Else
                                    ar_ind = aw(m)
                                    For i1 = 1 To num_elements
                                        If elements(i1).node1 = ar_ind Then elements(i1).node1 = aw(j1)
                                        If elements(i1).node2 = ar_ind Then elements(i1).node2 = aw(j1)
                                        If elements(i1).node3 = ar_ind Then elements(i1).node3 = aw(j1)
                                        If elements(i1).node4 = ar_ind Then elements(i1).node4 = aw(j1)
                                    Next i1
                                    j3 = ar_ind
                                End If

                                'remove j3 node
                                '
                                new_num_nodes = 0
                                For i1 = 1 To num_nodes
                                    If i1 <> j3 Then
                                        new_num_nodes = new_num_nodes + 1
                                        nodes(new_num_nodes) = nodes(i1).Clone
                                        na(i1) = new_num_nodes
                                    End If
                                Next i1
                                num_nodes = new_num_nodes
                                ' Gives the deleted number the survivor's new index, as in the
                                ' other branch.
                                na(j3) = na(na(j3))
                                '
                                For i1 = 1 To num_elements
                                    elements(i1).node1 = na(elements(i1).node1)
                                    elements(i1).node2 = na(elements(i1).node2)
                                    elements(i1).node3 = na(elements(i1).node3)
                                    elements(i1).node4 = na(elements(i1).node4)
                                Next i1

                                For i1 = 1 To num_boundloops
                                    den_i_loop_nodes = boundloops(i1).i_loop_nodes
                                    For i = 1 To den_i_loop_nodes
                                        boundloops(i1).loop_nodes(i) = na(boundloops(i1).loop_nodes(i))
                                    Next i
                                Next i1
                            End If
                            '
                            DisplayInformationByForm(num_nodes, num_elements, num_boundloops, nodes, elements, "Small Angle", boundloops, False, False, False, False, False)
                            '
                            If Not smallan1(num_nodes, nodes, num_elements, _
                                            elements, num_boundloops, boundloops) Then
                                ' smallan1 runs on the updated mesh after every merge. If it
                                ' fails, the routine reports it and leaves through 102 with False.
                                messegef(" Unsuccessful return from smallan1()\n")
                                glueloop = False
                                GoTo 102
                            End If
                            ' The changed loop is flagged for rescanning; GoTo 100 then starts a
                            ' new pass from the first loop.
                            loop_disappeared(j) = False

                            GoTo 100
                        End If
                    End If

                Next m
3777:
                ' Per-loop work arrays are released before the next loop.
                ReDim ax(0)
                ReDim ii(0)
                ReDim aw(0)
            Next j

            '................................... Finished checking j for boundloop going from 1 to num_boundloops

        Loop Until Not j_low_loop < num_boundloops



        ' check all elements: it could be elements that have
        ' 2 nodes that coinsided: this elements have to be deleted.
        ' those elements belong to the sides:
        ReDim na(0)
        ReDim loop_disappeared(0)
3233:
        ' Cleanup: an element whose opposite corners coincide (node1 = node3 or node2 = node4) is
        ' deleted. Indices shift after each deletion, so the scan restarts at 3233 until no such
        ' element remains.
        j6 = num_elements
        For k = 1 To j6
            If elements(k).node1 = elements(k).node3 Or _
                    elements(k).node2 = elements(k).node4 Then
                ' Later elements shift down one slot; for example, deleting element 3 of 5 moves
                ' elements 4 and 5 to slots 3 and 4.
                j5 = 0
                nelem = num_elements
                For i = 1 To nelem
                    If i <> k Then
                        j5 = j5 + 1
                        elements(j5) = elements(i).Clone
                    End If
                Next i
                num_elements = num_elements - 1

                ' Nodes used by no remaining element are dropped. used_node is rebuilt from
                ' scratch after every deletion.
                Dim used_node() As Boolean
                ReDim used_node(num_nodes + 1)
                For i1 = 1 To num_elements
                    used_node(elements(i1).node1) = True
                    used_node(elements(i1).node2) = True
                    used_node(elements(i1).node3) = True
                    used_node(elements(i1).node4) = True
                Next i1

                ' Introduce new array for nodes:
                ReDim na(num_nodes + 1)


                num_removed_nodes = 0
                ' The compaction keeps only used nodes. A dropped node's na entry stays 0, so a
                ' loop entry naming it becomes 0 in the remap below.
                For i = 1 To num_nodes
                    If used_node(i) = True Then
                        num_removed_nodes = num_removed_nodes + 1
                        nodes(num_removed_nodes) = nodes(i).Clone
                        na(i) = num_removed_nodes
                    End If
                Next i

                ReDim used_node(0)
                num_nodes = num_removed_nodes

                ' Corners are renumbered after the compaction, so they point at the shifted slots.
                For i1 = 1 To num_elements
                    elements(i1).node1 = na(elements(i1).node1)
                    elements(i1).node2 = na(elements(i1).node2)
                    elements(i1).node3 = na(elements(i1).node3)
                    elements(i1).node4 = na(elements(i1).node4)
                Next i1

                '
                For i1 = 1 To num_boundloops
                    ' Each loop is renumbered up to its own count.
                    Dim num_loop_nodes = boundloops(i1).i_loop_nodes

                    For i = 1 To num_loop_nodes
                        boundloops(i1).loop_nodes(i) = _
                           na(boundloops(i1).loop_nodes(i))
                    Next i
                Next i1

                ' The map is released, and the jump restarts the element scan with the new
                ' numbering.
                ReDim na(0)
                '
                GoTo 3233
            End If
        Next k
        '


        ' Now we have num_nodes=n:
        glueLoop2(num_points, points, num_entities, entities1, _
                  num_nodes, nodes, num_elements, elements, _
                  num_subregions, num_boundloops, boundloops)


102:
        ' Releases the work arrays. Each one was given a zero-size bound at the start, so UBound
        ' works on every path that reaches this label.
        If UBound(na) > 0 Then ReDim na(0)
        If UBound(loop_disappeared) > 0 Then ReDim loop_disappeared(0)
        If UBound(ii) > 0 Then ReDim ii(0)
        If UBound(aw) > 0 Then ReDim aw(0)
        If UBound(ax) > 0 Then ReDim ax(0)

    End Function
End Module
