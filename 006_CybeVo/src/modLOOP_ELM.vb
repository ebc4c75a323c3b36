Option Strict Off
Option Explicit On

Imports ZenvoTia

Module modLOOP_ELM

	'SAP memo 1109 revision # 21.1.01
	Public Const REVISION_21_1_01 As Boolean = True

    ''' <summary>
    ''' Default sticking threshold in degrees. loop_elm copies it into sticking_limit, and both
    ''' find_start_node and the boundary walk convert it with PI/180, so 75 becomes about 1.309
    ''' radians. Sharp corners below it may be merged in pairs by the sticking step of loop_elm.
    ''' </summary>
    Private Const STICKING_LIMIT1 As Double = 75.0 'decide to perform sticking or not
    ''' <summary>
    ''' Module-level switch, left at True. While it is True, loop_elm runs SymmetricalLoopMeshing
    ''' (when PerformInitialChecks is also set) and RemoveSharpEdges runs its third phase with
    ''' RemoveRectanglePieces.
    ''' </summary>
    Dim DO_EXTRA As Boolean = True

    ''' <summary>
    ''' Splits loops that contain a one-node spike. For every loop of more than 10 nodes it looks
    ''' for a position whose previous and next entries are the same node, so the boundary runs out
    ''' to that node and back along the same path. It then searches for another, non-adjacent
    ''' position whose node is nearer to the spike tip than to either of its own neighbours, and
    ''' cuts the loop between the two with DivideLoopIntoTwo. The first part replaces the loop in
    ''' place and the second is appended to subregions2, raising num_subregions2. At most one cut is
    ''' made per loop per call. Always returns True.
    ''' </summary>
    Private Function DivideLoopIntoTwoForNearPoints(ByRef dense_or_sparse As Type_Interior, ByRef coef As Double, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_subregions As Integer, ByRef subregions As Type_Subregion(), ByRef subregions1 As Type_Subregion1(), ByRef num_subregions2 As Integer, ByRef subregions2 As Type_Subregion2(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef generation_performed As Boolean(), ByRef ret_code As Return_Code) As Boolean
        Dim t_i_bound_nodes() As Integer
        Dim i, j As Integer
        Dim NbN_loopToDivide As Integer
        Dim i_This, i_Prev, i_Next As Integer
        Dim LastNode As Integer
        Dim j_loop_nodes_i As Integer
        Dim Dist1, Dist2 As Double
        Dim DivideExists As Boolean
        Dim j_loop_nodes_s_ja As Integer
        Dim j_loop_nodes_i_ia As Integer
        Dim ar_nod1(), ar_nod2() As Integer
        Dim nn1, nn2 As Integer

        'Divide loop into two to solve special cases where points are too close to each other.
        For LoopToDivide = 1 To num_subregions2
            ' Loops of 10 nodes or fewer are left alone. The For bound on num_subregions2 is read
            ' once on entry, so loops appended by a cut in this pass are not examined again here.
            NbN_loopToDivide = subregions2(LoopToDivide).i_bound_nodes
            If NbN_loopToDivide > 10 Then
                ' This is a 1-based working copy of the loop, laid out like bound_nodes; the extra
                ' slot at the end is never filled.
                ReDim t_i_bound_nodes(NbN_loopToDivide + 1)
                For i = 1 To NbN_loopToDivide
                    t_i_bound_nodes(i) = subregions2(LoopToDivide).bound_nodes(i)
                Next i
                For LastNode = 1 To NbN_loopToDivide
                    i_Prev = LastNode - 1
                    i_This = LastNode
                    i_Next = LastNode + 1

                    ' Neighbour positions wrap around the closed loop: at position 1 the previous
                    ' position is n, and at n the next position is 1.
                    If i_Prev < 1 Then i_Prev = NbN_loopToDivide
                    If i_Next > NbN_loopToDivide Then i_Next = 1

                    DivideExists = False
                    ' The same node number on both sides means the boundary goes out to this node
                    ' and straight back, as in ... 7, 12, 7 ... with node 12 as the tip. Only such
                    ' tips are tested.
                    If t_i_bound_nodes(i_Prev) = t_i_bound_nodes(i_Next) Then
                        For j = 1 To NbN_loopToDivide
                            ' The tip and its two neighbours are skipped, so a cut always joins
                            ' positions at least two apart around the loop and both resulting
                            ' loops keep at least three nodes.
                            If j <> i_This AndAlso j <> i_Prev AndAlso j <> i_Next Then
                                j_loop_nodes_i = j - 1
                                j_loop_nodes_s_ja = j
                                j_loop_nodes_i_ia = j + 1

                                If j_loop_nodes_i < 1 Then j_loop_nodes_i = NbN_loopToDivide
                                If j_loop_nodes_i_ia > NbN_loopToDivide Then j_loop_nodes_i_ia = 1

                                Dist1 = DistanceBetweenTwoNodes(t_i_bound_nodes(i_This), t_i_bound_nodes(j_loop_nodes_s_ja), nodes)
                                Dim DistCurrent As Double = DistanceBetweenTwoNodes(t_i_bound_nodes(j_loop_nodes_i), t_i_bound_nodes(j_loop_nodes_s_ja), nodes)
                                Dist2 = DistanceBetweenTwoNodes(t_i_bound_nodes(j_loop_nodes_i_ia), t_i_bound_nodes(j_loop_nodes_s_ja), nodes)
                                ' Dist1 is the distance from the tip to the candidate; DistCurrent
                                ' and Dist2 are the candidate's two boundary edges. The cut is
                                ' taken only when the tip is closer than both neighbours. For
                                ' example, edges of 1.0 and 0.8 with the tip 0.3 away qualify, but
                                ' a tip 0.9 away does not.
                                If DistCurrent > Dist1 AndAlso Dist2 > Dist1 Then
                                    If DivideLoopIntoTwo(LastNode, j, NbN_loopToDivide, t_i_bound_nodes, nn1, ar_nod1, nn2, ar_nod2) Then
                                        ' tArr is sized from the loop's current array, so both
                                        ' parts fit, since each has fewer entries than the whole
                                        ' loop. Only the first tcounter entries of each copy are
                                        ' meaningful; later slots hold zeros or entries left over
                                        ' from the first part.
                                        Dim tArr(UBound(subregions2(LoopToDivide).bound_nodes)) As Integer
                                        Dim tcounter As Integer = 0
                                        For l As Integer = 1 To nn1
                                            tcounter += 1
                                            tArr(tcounter) = ar_nod1(l)
                                        Next
                                        ' bound_nodes and loop_nodes each get their own clone, so
                                        ' a later edit of one list does not show in the other. The
                                        ' shortened first part stays at this index.
                                        subregions2(LoopToDivide).i_bound_nodes = tcounter
                                        subregions2(LoopToDivide).bound_nodes = CType(tArr.Clone, Integer())
                                        subregions2(LoopToDivide).i_loop_nodes = tcounter
                                        subregions2(LoopToDivide).loop_nodes = CType(tArr.Clone, Integer())
                                        ' The second part is appended, and ReDim Preserve grows
                                        ' the array by one slot when it is full. The new entry
                                        ' starts as clone() of the already shortened loop and then
                                        ' has its node lists replaced below.
                                        num_subregions2 += 1
                                        If num_subregions2 > UBound(subregions2) Then ReDim Preserve subregions2(num_subregions2)
                                        subregions2(num_subregions2) = subregions2(LoopToDivide).clone()
                                        tcounter = 0
                                        For l As Integer = 1 To nn2
                                            tcounter += 1
                                            tArr(tcounter) = ar_nod2(l)
                                        Next
                                        subregions2(num_subregions2).i_bound_nodes = tcounter
                                        subregions2(num_subregions2).bound_nodes = CType(tArr.Clone, Integer())
                                        subregions2(num_subregions2).i_loop_nodes = tcounter
                                        subregions2(num_subregions2).loop_nodes = CType(tArr.Clone, Integer())
                                        ' Exit For leaves the j search, and DivideExists then ends
                                        ' the LastNode scan, so the next loop is taken.
                                        DivideExists = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next j
                        If DivideExists Then Exit For
                    End If
                Next LastNode
            End If
        Next LoopToDivide

        Return True
    End Function

    ''' <summary>
    ''' Repeatedly splits loops of more than 12 nodes where two reflex corners (interior angle above
    ''' 200 degrees) face each other across a narrow gap, as when a long stretch of boundary runs
    ''' back close to itself. For a reflex node it looks for another non-adjacent reflex node j that
    ''' is nearer to it than to either of j's neighbours. It cuts the loop there with
    ''' DivideLoopIntoTwo, keeps the first part in place and appends the second. After each cut the
    ''' scan restarts from the first loop, so angles are always recomputed from the current node
    ''' lists. Always returns True.
    ''' </summary>
    Private Function DivideLoopForParallelCloseLines(ByRef dense_or_sparse As Type_Interior, ByRef coef As Double, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_subregions As Integer, ByRef subregions As Type_Subregion(), ByRef subregions1 As Type_Subregion1(), ByRef num_subregions2 As Integer, ByRef subregions2 As Type_Subregion2(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef generation_performed As Boolean(), ByRef ret_code As Return_Code) As Boolean
        Dim t_i_bound_nodes() As Integer
        Dim i, j As Integer
        Dim i_bound_nodes As Integer
        Dim i_This, i_Prev, i_Next As Integer

        Dim j_loop_nodes_i As Integer
        Dim j_loop_nodes_s As Integer
        Dim j_loop_nodes_i_ia As Integer

        Dim Continue1 As Boolean = False

        Dim AllInternalAngles() As Double
        Dim RemoveLoopPart As Boolean
        Dim nextdistx, currentdistx As Double
        ' Only loops with more than 12 nodes are cut here. Because the cut points are
        ' non-adjacent, both parts keep at least 3 nodes.
        Dim MinNodeLoop As Integer = 12
        Dim ar_nod1(), ar_nod2() As Integer
        Dim nn1, nn2 As Integer

        ' Each cut replaces one loop with two that each have fewer nodes, so loops above the
        ' threshold eventually run out. A pass then finds nothing, Continue1 stays False, and the
        ' Do ends.
        Do
            Continue1 = False
            'Divide loop into two to solve special cases where there is a long section which goes close to the starting node
            For LoopToDivide = 1 To num_subregions2
                i_bound_nodes = subregions2(LoopToDivide).i_bound_nodes
                ReDim t_i_bound_nodes(i_bound_nodes + 1)
                For i = 1 To i_bound_nodes
                    t_i_bound_nodes(i) = subregions2(LoopToDivide).bound_nodes(i)
                Next i

                ' The angle list is 1-based by boundary position and is recomputed for each loop
                ' from its current node order.
                AllInternalAngles = CalculateInternalAngelsForSubregion(subregions2(LoopToDivide), nodes)
                RemoveLoopPart = False
                If i_bound_nodes > MinNodeLoop Then
                    For LastNode = 1 To i_bound_nodes
                        ' PI*200/180 is about 3.49 radians, and only reflex corners above it start
                        ' a search. An angle of 3.6 qualifies; a right angle (1.57) does not.
                        If AllInternalAngles(LastNode) > Math.PI * 200 / 180 Then
                            i_Prev = LastNode - 1
                            i_This = LastNode
                            i_Next = LastNode + 1

                            If i_Prev < 1 Then i_Prev = i_bound_nodes
                            If i_Next > i_bound_nodes Then i_Next = 1

                            For j = 1 To i_bound_nodes
                                If j <> i_This AndAlso j <> i_Prev AndAlso j <> i_Next Then
                                    j_loop_nodes_i = j - 1
                                    j_loop_nodes_s = j
                                    j_loop_nodes_i_ia = j + 1

                                    If j_loop_nodes_i < 1 Then j_loop_nodes_i = i_bound_nodes
                                    If j_loop_nodes_i_ia > i_bound_nodes Then j_loop_nodes_i_ia = 1

                                    If AllInternalAngles(j) > Math.PI * 200 / 180 Then
                                        currentdistx = DistanceBetweenTwoNodes(t_i_bound_nodes(i_This), t_i_bound_nodes(j_loop_nodes_s), nodes)
                                        Dim prevdistx As Double = DistanceBetweenTwoNodes(t_i_bound_nodes(j_loop_nodes_i), t_i_bound_nodes(j_loop_nodes_s), nodes)
                                        nextdistx = DistanceBetweenTwoNodes(t_i_bound_nodes(j_loop_nodes_i_ia), t_i_bound_nodes(j_loop_nodes_s), nodes)

                                        ' The candidate must also be reflex, and the start node
                                        ' must be closer to it than either of its boundary
                                        ' neighbours, e.g. neighbour edges of 2.0 and 1.5 with the
                                        ' start node 0.4 away.
                                        If prevdistx > currentdistx AndAlso nextdistx > currentdistx Then
                                            If DivideLoopIntoTwo(LastNode, j, i_bound_nodes, t_i_bound_nodes, nn1, ar_nod1, nn2, ar_nod2) Then
                                                ' This is the same write-back as in
                                                ' DivideLoopIntoTwoForNearPoints: the first part
                                                ' stays at this index and the second is appended as
                                                ' a clone with replaced node lists.
                                                Dim tArr(UBound(subregions2(LoopToDivide).bound_nodes)) As Integer
                                                Dim tcounter As Integer = 0
                                                For l As Integer = 1 To nn1
                                                    tcounter += 1
                                                    tArr(tcounter) = ar_nod1(l)
                                                Next
                                                subregions2(LoopToDivide).i_bound_nodes = tcounter
                                                subregions2(LoopToDivide).bound_nodes = CType(tArr.Clone, Integer())
                                                subregions2(LoopToDivide).i_loop_nodes = tcounter
                                                subregions2(LoopToDivide).loop_nodes = CType(tArr.Clone, Integer())
                                                num_subregions2 += 1
                                                If num_subregions2 > UBound(subregions2) Then ReDim Preserve subregions2(num_subregions2)
                                                subregions2(num_subregions2) = subregions2(LoopToDivide).clone()
                                                tcounter = 0
                                                For l As Integer = 1 To nn2
                                                    tcounter += 1
                                                    tArr(tcounter) = ar_nod2(l)
                                                Next
                                                subregions2(num_subregions2).i_bound_nodes = tcounter
                                                subregions2(num_subregions2).bound_nodes = CType(tArr.Clone, Integer())
                                                subregions2(num_subregions2).i_loop_nodes = tcounter
                                                subregions2(num_subregions2).loop_nodes = CType(tArr.Clone, Integer())

                                                ' A cut changes subregions2 and its count under the
                                                ' running loops. The whole scan is therefore
                                                ' abandoned and restarted from loop 1 by the outer
                                                ' Do.
                                                RemoveLoopPart = True
                                                Exit For

                                            End If
                                        End If
                                    End If
                                End If
                            Next j
                            If RemoveLoopPart Then Exit For
                        End If
                    Next LastNode
                End If
                If RemoveLoopPart Then
                    Continue1 = True
                    Exit For
                End If
            Next LoopToDivide
            If Not Continue1 Then Exit Do
            Continue1 = False
        Loop

        Return True
    End Function
    ''' <summary>
    ''' Returns the plain Euclidean distance between two nodes given by their indices into nodes.
    ''' For (0,0) and (3,4) it returns 5.
    ''' </summary>
    Private Function DistanceBetweenTwoNodes(ByVal n1 As Integer, ByVal n2 As Integer, ByVal nodes() As Type_Node) As _
    Double
        Return Math.Sqrt((nodes(n1).x - nodes(n2).x) ^ 2 +
                        (nodes(n1).y - nodes(n2).y) ^ 2)
    End Function
    ''' <summary>
    ''' Cuts the closed list ar_nod(1..nn) along the chord between positions StartNode and EndNode.
    ''' ar_nod1 receives the positions from the lower index to the higher one, inclusive. ar_nod2
    ''' runs from the higher index forward, wrapping past nn to 1, back to the lower one, so both
    ''' parts hold the two cut nodes and nn1 + nn2 = nn + 2. For example, nn = 12, StartNode = 3 and
    ''' EndNode = 8 give part 1 as positions 3..8 (6 nodes) and part 2 as 8,9,10,11,12,1,2,3 (8
    ''' nodes). Swapping the two arguments gives the same split. Always returns True.
    ''' </summary>
    Private Function DivideLoopIntoTwo(ByVal StartNode As Integer, ByVal EndNode As Integer, ByVal nn As Integer, ByVal ar_nod() As Integer, ByRef nn1 As Integer, ByRef ar_nod1() As Integer, ByRef nn2 As Integer, ByRef ar_nod2() As Integer) As Boolean

        Dim i, j, K As Integer
        ' Both outputs are sized like the input, which is enough because neither part can have
        ' more than nn entries.
        K = UBound(ar_nod)
        ReDim ar_nod1(K)
        ReDim ar_nod2(K)
        If StartNode < EndNode Then
            j = 0
            'first part

            For i = StartNode To EndNode
                j = j + 1
                ar_nod1(j) = ar_nod(i)
            Next i
            nn1 = j

            j = 0
            i = EndNode
            Do
                j = j + 1
                ar_nod2(j) = ar_nod(i)

                ' The exit test comes before the step, so the wrap-around walk includes the stop
                ' position as its last entry.
                If i = StartNode Then Exit Do
                i = i + 1
                If j > nn Then 'this should not happen !
                    MsgBox("Problem")
                End If
                ' The walk wraps from nn back to 1. With both positions in 1..nn, it reaches the
                ' stop position within nn steps.
                If i > nn Then i = 1
            Loop
            nn2 = j
            'second part

        Else
            ' This mirrors the branch above with the roles swapped. With StartNode equal to
            ' EndNode, both parts hold just that one node.
            j = 0
            'first part

            For i = EndNode To StartNode
                j = j + 1
                ar_nod1(j) = ar_nod(i)
            Next i
            nn1 = j

            j = 0
            i = StartNode
            Do
                j = j + 1
                ar_nod2(j) = ar_nod(i)

                If i = EndNode Then Exit Do
                i = i + 1
                If j > nn Then 'this should not happen !
                    MsgBox("Problem")
                End If
                If i > nn Then i = 1

            Loop
            nn2 = j
            'second part

        End If

        Return True

    End Function
    ''' <summary>
    ''' Tries to mesh whole loops in one go with FindSymetricalLoopsAndAddElements, and only for
    ''' loops with no repeated node number. A meshed loop is emptied: both counts become 0 and both
    ''' node arrays are re-dimensioned to zeros, so later stages find nothing left to mesh there. A
    ''' failure makes the method return False at once only when ret_code is QG_OUT_OF_MEMORY. Any
    ''' other failure leaves the loop as it was and moves on to the next. Otherwise the method
    ''' returns True.
    ''' </summary>
    Private Function SymmetricalLoopMeshing(ByRef dense_or_sparse As Type_Interior, ByRef coef As Double, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_subregions As Integer, ByRef subregions As Type_Subregion(), ByRef subregions1 As Type_Subregion1(), ByRef num_subregions2 As Integer, ByRef subregions2 As Type_Subregion2(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef generation_performed As Boolean(), ByRef ret_code As Return_Code) As Boolean

        Dim ireg, ar_nod() As Integer
        Dim i, i_bound_nodes As Integer

        For ireg = 1 To num_subregions2
            i_bound_nodes = subregions2(ireg).i_bound_nodes
            ReDim ar_nod(i_bound_nodes + 1)
            For i = 1 To i_bound_nodes
                ar_nod(i) = subregions2(ireg).bound_nodes(i)
            Next i
            If NoSequenceOverlappingIn_ar_nod(i_bound_nodes, ar_nod) Then
                If FindSymetricalLoopsAndAddElements(i_bound_nodes, ar_nod, subregions2(ireg).ireg, subregions(subregions2(ireg).ireg).name, num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated, elements, ret_code) Then
                    subregions2(ireg).i_bound_nodes = 0
                    ' ReDim without Preserve clears the arrays to zeros; the counts set to 0 just
                    ' above are what mark the loop as empty.
                    ReDim subregions2(ireg).bound_nodes(i_bound_nodes)
                    subregions2(ireg).i_loop_nodes = 0
                    ReDim subregions2(ireg).loop_nodes(i_bound_nodes)
                ElseIf ret_code = Return_Code.QG_OUT_OF_MEMORY Then
                    Return False
                End If
            End If
        Next ireg

        Return True
    End Function
    ''' <summary>
    ''' Returns False as soon as any node number occurs at two positions among 1..nn, and True
    ''' otherwise, including for nn of 0 or 1. The pairwise check costs about nn*nn/2 comparisons,
    ''' e.g. 190 for a 20-node loop.
    ''' </summary>
    Private Function NoSequenceOverlappingIn_ar_nod(ByVal nn As Integer, ByVal ar_nod() As Integer) As Boolean

        Dim i, j As Integer

        For i = 1 To nn
            For j = i + 1 To nn
                'overlapping sequence

                If ar_nod(i) = ar_nod(j) Then Return False
            Next j
        Next i

        Return True

    End Function
    ''' <summary>
    ''' Builds a udtSpArea polygon from the loop's nodes and asks whether it IsSymmetrical. If so,
    ''' Tessellation splits the polygon, and every piece whose Points array has upper bound 4
    ''' becomes one quad; pieces with other point counts add nothing. Corners are mapped to node
    ''' indices with Add_OneNode, which reuses any existing node within its tolerance. Returns True
    ''' with QG_SUCCESS only when TessellationFlag comes back True. A non-symmetrical shape or an
    ''' unset flag gives MESHING_UNSUCCESSFUL, and a failed node or element add gives
    ''' QG_OUT_OF_MEMORY.
    ''' </summary>
    Private Function FindSymetricalLoopsAndAddElements(ByVal nbn As Integer, ByVal bound_loop() As Integer, ByVal ireg As Integer, ByVal subregion_name As String, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef ret_code As Return_Code) As Boolean
        Dim SubRegionPolygon As New udtSpArea
        Dim i As Integer
        Dim SymetricalArea As Double
        Dim TessellationFlag As Boolean
        SubRegionPolygon.TotalPoints = nbn
        ' Points is re-dimensioned to nbn with index 0 left unused, matching the 1-based loop.
        ' Each point's n is set to the loop's node index, next to that node's coordinates.
        ReDim SubRegionPolygon.Points(nbn)
        With SubRegionPolygon
            For i = 1 To nbn
                With .Points(i)
                    .n = bound_loop(i)
                    .X = nodes(.n).x
                    .Y = nodes(.n).y
                End With
            Next
        End With
        If SubRegionPolygon.IsSymmetrical(1, 1, SymetricalArea) Then
            Dim AreaTesselation() As udtSpArea
            If SymetricalArea <> 0 Then
                AreaTesselation = SubRegionPolygon.Tessellation(SymetricalArea, True, TessellationFlag, 0)
            Else
                AreaTesselation = SubRegionPolygon.Tessellation(0, True, TessellationFlag, 0)
            End If
            Dim SizeEndTesselation As Integer = UBound(AreaTesselation)
            If TessellationFlag Then
                For i = 1 To SizeEndTesselation
                    ' An upper bound of 4 means four 1-based points. The quad's corners are taken
                    ' in the order the piece lists them.
                    If UBound(AreaTesselation(i).Points) = 4 Then
                        Dim nLocalQuad(4) As Integer
                        Dim LocalPointNumber = 1
                        Dim currentPointX, currentPointY As Double
                        Do
                            currentPointX = AreaTesselation(i).Points(LocalPointNumber).X
                            currentPointY = AreaTesselation(i).Points(LocalPointNumber).Y
                            ' Each corner is resolved through Add_OneNode, so corners shared by
                            ' neighbouring pieces, or lying on existing nodes, map to a single
                            ' node and the quads connect.
                            If Not Add_OneNode(num_nodes, num_nodes_allocated, nodes, subregion_name, currentPointX, currentPointY, nLocalQuad(LocalPointNumber)) Then
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                Return False
                            End If
                            ' Nodes of points tagged "FIXED" have belongs_to changed from the
                            ' BELONGS_TO_SUBREGION that Add_OneNode gives new nodes. A reused
                            ' existing node is changed as well.
                            If AreaTesselation(i).Points(LocalPointNumber).Tag = "FIXED" Then
                                nodes(nLocalQuad(LocalPointNumber)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
                            End If
                            LocalPointNumber += 1
                        Loop Until LocalPointNumber > 4
                        If Not add_element(num_elements, num_elements_allocated, elements, nLocalQuad(1), nLocalQuad(2), nLocalQuad(3), nLocalQuad(4), subregion_name, ireg, "loop_elm") Then
                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                            Return False
                        End If
                    End If
                Next
                ret_code = Return_Code.QG_SUCCESS
                Return True
            End If
        End If
        ret_code = Return_Code.MESHING_UNSUCCESSFUL
        Return False
    End Function
    ''' <summary>
    ''' Pairs up loops that look alike. Two loops match when they have the same number of nodes and
    ''' SameAngleList finds a cyclic alignment of their internal-angle lists within 1e-6 radians.
    ''' The result is indexed (loop, 1..4): column 1 is the earlier matching loop (0 when none),
    ''' column 2 that loop's first node (SameAngleList always anchors on position 1), column 3 this
    ''' loop's node at the aligned position, and column 4 the direction, 1 for the same order and -1
    ''' for reversed.
    ''' </summary>
    Private Function FindSymetricalLoops(ByRef num_subregions As Integer, ByRef subregions As Type_Subregion(), ByRef subregions1 As Type_Subregion1(), ByRef num_subregions2 As Integer, ByRef subregions2 As Type_Subregion2(), ByVal nodes As Type_Node()) As Integer(,)
        Dim FoundAllNodes(num_subregions2, 4) As Integer
        Dim CurrentAngleList(), CurrentAngleList1() As Double
        Dim Index_I, Index_J, Direction As Integer
        For iloop = 1 To num_subregions2

            ' Row 1 cannot be filled by the jloop scan, which starts at 2, so it always reads 0.
            If iloop = 1 Then FoundAllNodes(iloop, 1) = 0
            Dim jloop As Integer
            Dim NbN_loopToDivide As Integer = subregions2(iloop).i_bound_nodes
            ' The angle list of iloop is computed once and reused against every later loop.
            CurrentAngleList = CalculateInternalAngelsForSubregion(subregions2(iloop), nodes)
            For jloop = iloop + 1 To num_subregions2
                Dim found As Boolean = False
                ' A loop already matched keeps its first partner, which is the earliest matching
                ' loop because iloop ascends.
                If FoundAllNodes(jloop, 1) = 0 Then 'This part of the loop was not found
                    If subregions2(iloop).i_bound_nodes = subregions2(jloop).i_bound_nodes Then
                        CurrentAngleList1 = CalculateInternalAngelsForSubregion(subregions2(jloop), nodes)
                        If SameAngleList(NbN_loopToDivide, CurrentAngleList, CurrentAngleList1, Index_I, Index_J, Direction) Then
                            found = True
                        End If
                    End If
                    If found Then
                        FoundAllNodes(jloop, 1) = iloop
                        FoundAllNodes(jloop, 2) = subregions2(iloop).bound_nodes(Index_I)
                        FoundAllNodes(jloop, 3) = subregions2(jloop).bound_nodes(Index_J)
                        FoundAllNodes(jloop, 4) = Direction
                    End If
                End If
            Next 'jloop
        Next 'iloop
        Return FoundAllNodes
    End Function
    ''' <summary>
    ''' Returns, for each boundary position 1..n, the d_angle value at that node taken between its
    ''' next and previous neighbours, wrapping at both ends; slot 0 stays 0. find_start_node, the
    ''' corner-removal helpers and the boundary walk in loop_elm call d_angle with the same order
    ''' (vertex, next, previous), so these values match theirs.
    ''' </summary>
    Private Function CalculateInternalAngelsForSubregion(ByVal subregions2 As Type_Subregion2, ByVal nodes As Type_Node()) As Double()
        Dim NbN_loopToDivide As Integer = subregions2.i_bound_nodes
        Dim CurrentAngleList(NbN_loopToDivide) As Double
        Dim currentangle As Double
        For LastNode = 1 To NbN_loopToDivide
            Dim i_This, i_Prev, i_Next As Integer
            i_This = LastNode
            i_Prev = LastNode - 1
            If i_Prev < 1 Then i_Prev = NbN_loopToDivide
            i_Next = LastNode + 1
            If i_Next > NbN_loopToDivide Then i_Next = 1

            Dim n1, n2, n3 As Integer
            n1 = subregions2.bound_nodes(i_This)
            n2 = subregions2.bound_nodes(i_Prev)
            n3 = subregions2.bound_nodes(i_Next)
            currentangle = d_angle(nodes(n1).x, nodes(n1).y, _
                    nodes(n3).x, nodes(n3).y, _
                    nodes(n2).x, nodes(n2).y)
            CurrentAngleList(LastNode) = currentangle
        Next
        Return CurrentAngleList
    End Function
    ''' <summary>
    ''' Looks for a rotation (Direction 1) or a reversed rotation (Direction -1) of anglesJ1 that
    ''' equals anglesI1 entry by entry within MaxAngleDif. Only position 1 of anglesI1 is used as
    ''' the anchor. Every j whose angle matches the anchor is tried in turn, first walking both
    ''' lists forward and then walking anglesJ1 backward. On success Index_i is 1 and Index_J is the
    ''' matched position. On failure it returns False, and Direction may be left as last written.
    ''' </summary>
    Private Function SameAngleList(ByVal Tot As Integer, ByVal anglesI1() As Double, ByVal anglesJ1() As Double, ByRef Index_i As Integer, ByRef Index_J As Integer, ByRef Direction As Integer) As Boolean
        Dim found As Boolean = False
        Dim MaxAngleDif As Double = 0.000001
        For i = 1 To 1
            For j = 1 To Tot
                If Math.Abs(anglesI1(i) - anglesJ1(j)) < MaxAngleDif Then
                    found = True
                    Direction = 1
                    Dim locali = i
                    Dim localj = j
                    ' The forward check makes Tot steps and ends back at the anchor pair. With Tot
                    ' = 4, anglesI1 = (a,b,c,d) and anglesJ1 = (c,d,a,b), the anchor a matches j =
                    ' 3. The walk then compares (2,4), (3,1), (4,2) and (1,3), all equal, so
                    ' Direction is 1 and Index_J is 3.
                    For l = 1 To Tot
                        locali += 1
                        localj += 1
                        If locali > Tot Then locali = 1
                        If localj > Tot Then localj = 1
                        If Math.Abs(anglesI1(locali) - anglesJ1(localj)) > MaxAngleDif Then
                            found = False
                            Exit For
                        End If
                    Next
                    If found = False Then
                        Direction = -1
                        found = True
                        locali = i
                        localj = j
                        ' In the reversed walk, anglesI1 steps forward while anglesJ1 steps
                        ' backward, wrapping from 1 to Tot. With anglesJ1 = (a,d,c,b) and j = 1
                        ' the pairs are (2,4), (3,3), (4,2) and (1,1).
                        For l = 1 To Tot
                            locali += 1
                            localj -= 1
                            If locali > Tot Then locali = 1
                            If localj < 1 Then localj = Tot
                            If Math.Abs(anglesI1(locali) - anglesJ1(localj)) > MaxAngleDif Then
                                found = False
                                Exit For
                            End If
                        Next
                    End If
                End If
                If found Then
                    Index_i = i
                    Index_J = j
                    Return True
                End If
            Next
        Next
        Return found
    End Function

    ''' <summary>
    ''' Peels elements off the corners of each loop that has no repeated node. It runs three phases,
    ''' each only while the loop has more than 5 nodes: RemoveSharpAngleFromOneRegion (one node
    ''' removed per success), RemoveConsecutiveAngleQuad (two nodes per success) and, when DO_EXTRA
    ''' is set, RemoveRectanglePieces. Each phase repeats its helper until the helper returns False,
    ''' the loop reaches 3, 4 or 5 nodes, or a pass leaves the count unchanged. The helpers shrink
    ''' the local copy ar_nod and nbn; after any successful call the shortened list is written back
    ''' into both bound_nodes and loop_nodes.
    ''' </summary>
    Private Function RemoveSharpEdges(ByRef dense_or_sparse As Type_Interior, ByRef coef As Double, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_subregions As Integer, ByRef subregions As Type_Subregion(), ByRef subregions1 As Type_Subregion1(), ByRef num_subregions2 As Integer, ByRef subregions2 As Type_Subregion2(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef generation_performed As Boolean(), ByRef ret_code As Return_Code) As Boolean

        Dim ar_nod(), Ireg, nbn As Integer
        Dim i As Integer
        For Ireg = 1 To num_subregions2
            nbn = subregions2(Ireg).i_bound_nodes
            ReDim ar_nod(nbn + 1)

            For i = 1 To nbn
                ar_nod(i) = subregions2(Ireg).bound_nodes(i)

            Next i

            If NoSequenceOverlappingIn_ar_nod(nbn, ar_nod) Then
                Dim CounterOfReRunRemoveSharpEdge As Integer = 0
                ' Stopping at 5 nodes or fewer leaves small loops for loop_46, which loop_elm
                ' applies to loops of 3 to 6 nodes.
                If nbn > 5 Then
                    Dim OriNbn As Integer
                    Do
                        OriNbn = nbn
                        If Not RemoveSharpAngleFromOneRegion(num_nodes, num_nodes_allocated, nodes, _
                           num_elements, num_elements_allocated, elements, nbn, ar_nod, _
                           subregions(subregions2(Ireg).ireg).name, Ireg, ret_code) Then
                            Exit Do
                        End If
                        CounterOfReRunRemoveSharpEdge += 1
                    Loop While nbn <> 5 AndAlso nbn <> 4 AndAlso nbn <> 3 AndAlso nbn <> OriNbn
                    ' The subregion is rewritten only when at least one call succeeded; otherwise
                    ' bound_nodes is left as it was.
                    If CounterOfReRunRemoveSharpEdge > 0 Then
                        ' tArr is sized from the existing array, which is large enough because nbn
                        ' only shrinks; slots past nbn stay 0.
                        Dim tArr(UBound(subregions2(Ireg).bound_nodes)) As Integer
                        Dim tcounter As Integer = 0
                        For l As Integer = 1 To nbn
                            tcounter += 1
                            tArr(tcounter) = ar_nod(l)
                        Next
                        subregions2(Ireg).i_bound_nodes = tcounter
                        subregions2(Ireg).bound_nodes = CType(tArr.Clone, Integer())
                        subregions2(Ireg).i_loop_nodes = tcounter
                        subregions2(Ireg).loop_nodes = CType(tArr.Clone, Integer())
                    End If
                End If

                ' The counter restarts for the second phase, and the third phase adds to whatever
                ' the second left.
                CounterOfReRunRemoveSharpEdge = 0
                If nbn > 5 Then
                    Dim OriNbn As Integer
                    Do
                        OriNbn = nbn
                        If Not RemoveConsecutiveAngleQuad(num_nodes, num_nodes_allocated, nodes, _
                           num_elements, num_elements_allocated, elements, nbn, ar_nod, _
                           subregions(subregions2(Ireg).ireg).name, subregions2(Ireg).ireg, ret_code) Then
                            Exit Do
                        End If
                        CounterOfReRunRemoveSharpEdge += 1
                    Loop While nbn <> 5 AndAlso nbn <> 4 AndAlso nbn <> 3 AndAlso nbn <> OriNbn
                    If CounterOfReRunRemoveSharpEdge > 0 Then
                        Dim tArr(UBound(subregions2(Ireg).bound_nodes)) As Integer
                        Dim tcounter As Integer = 0
                        For l As Integer = 1 To nbn
                            tcounter += 1
                            tArr(tcounter) = ar_nod(l)
                        Next
                        subregions2(Ireg).i_bound_nodes = tcounter
                        subregions2(Ireg).bound_nodes = CType(tArr.Clone, Integer())
                        subregions2(Ireg).i_loop_nodes = tcounter
                        subregions2(Ireg).loop_nodes = CType(tArr.Clone, Integer())
                    End If
                End If


                ' The third phase runs only when DO_EXTRA is set and the first two phases left
                ' more than 5 nodes.
                If DO_EXTRA AndAlso nbn > 5 Then
                    Dim OriNbn As Integer
                    Do
                        OriNbn = nbn
                        If Not RemoveRectanglePieces(num_nodes, num_nodes_allocated, nodes, _
                           num_elements, num_elements_allocated, elements, nbn, ar_nod, _
                           subregions(subregions2(Ireg).ireg).name, subregions2(Ireg).ireg, ret_code) Then
                            Exit Do
                        End If
                        CounterOfReRunRemoveSharpEdge += 1
                        ' Reaching 3, 4 or 5 nodes ends the phase before the display refresh.
                        If nbn = 5 OrElse nbn = 4 OrElse nbn = 3 Then Exit Do
                        ' The display snapshot is taken from subregions2, which still holds this
                        ' loop as it was before the phase; the shortened list is written back only
                        ' after the Do ends.
                        Dim subReg1(num_subregions2) As Type_BoundLoop
                        For iloop = 1 To num_subregions2
                            With subReg1(iloop)
                                .i_loop_nodes = subregions2(iloop).i_bound_nodes
                                .ireg = subregions2(iloop).ireg
                                .loop_nodes = CType(subregions2(iloop).bound_nodes.Clone, Integer())
                            End With
                        Next
                        DisplayInformationByForm(num_nodes, num_elements, num_subregions2, nodes, elements, _
                                                         "Boundary First Loop", subReg1, False, False, False, False, False)

                    Loop While nbn <> OriNbn
                    If CounterOfReRunRemoveSharpEdge > 0 Then
                        Dim tArr(UBound(subregions2(Ireg).bound_nodes)) As Integer
                        Dim tcounter As Integer = 0
                        For l As Integer = 1 To nbn
                            tcounter += 1
                            tArr(tcounter) = ar_nod(l)
                        Next
                        subregions2(Ireg).i_bound_nodes = tcounter
                        subregions2(Ireg).bound_nodes = CType(tArr.Clone, Integer())
                        subregions2(Ireg).i_loop_nodes = tcounter
                        subregions2(Ireg).loop_nodes = CType(tArr.Clone, Integer())
                    End If
                End If

            End If

        Next

    End Function
    ''' <summary>
    ''' Removes at most one node from the loop ar_nod(1..NBN) by closing a degenerate quad (prev,
    ''' node, next, prev), i.e. a triangle stored with a repeated node. A node qualifies when its
    ''' d_angle is nonzero and below 30 degrees, or when the chord between its neighbours is shorter
    ''' than both edges meeting at it. The first qualifying node whose prev-to-node segment meets
    ''' some boundary edge, with both FindIntersectionPoint parameters strictly between 0 and 1, is
    ''' used. That node is dropped from ar_nod, NBN falls by one and True is returned. False means
    ''' no node was removed.
    ''' </summary>
    Private Function RemoveSharpAngleFromOneRegion(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef NBN As Integer, ByRef ar_nod() As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code) As Boolean
        Dim u, v As Double
        Dim LoopFinished As Boolean

        ' 30 degrees is about 0.5236 radians.
        Dim AngleLimit As Double = 30 * Math.PI / 180

        Dim jSharpNode1, jSharpNode2, jSharpNode3 As Integer

        Dim AngleIJ As Double
        Dim JAngles(NBN) As Double

        Dim addQuadToAvoidSharpEdge(NBN) As Boolean

        For i = 1 To NBN

            Dim iThisNode, iPrevNode, iNextNode As Integer

            iThisNode = i
            iPrevNode = i - 1
            If iPrevNode < 1 Then iPrevNode = NBN
            iNextNode = i + 1
            If iNextNode > NBN Then iNextNode = 1

            'node number.
            jSharpNode1 = ar_nod(iThisNode)

            jSharpNode2 = ar_nod(iPrevNode)

            jSharpNode3 = ar_nod(iNextNode)


            AngleIJ = d_angle(nodes(jSharpNode1).x, nodes(jSharpNode1).y, _
                    nodes(jSharpNode3).x, nodes(jSharpNode3).y, _
                    nodes(jSharpNode2).x, nodes(jSharpNode2).y)

            JAngles(i) = AngleIJ

            Dim DistCurrent As Double
            Dim Dist1 As Double
            Dim Dist2 As Double
            Dist1 = Math.Sqrt((nodes(jSharpNode2).x - nodes(jSharpNode1).x) ^ 2 +
                            (nodes(jSharpNode2).y - nodes(jSharpNode1).y) ^ 2)
            Dist2 = Math.Sqrt((nodes(jSharpNode3).x - nodes(jSharpNode1).x) ^ 2 +
                            (nodes(jSharpNode3).y - nodes(jSharpNode1).y) ^ 2)
            DistCurrent = Math.Sqrt((nodes(jSharpNode2).x - nodes(jSharpNode3).x) ^ 2 +
                            (nodes(jSharpNode2).y - nodes(jSharpNode3).y) ^ 2)
            ' A chord shorter than both sides makes the triangle angle at this node the smallest
            ' of its triangle, hence under 60 degrees, whatever the loop angle is there. For
            ' example, sides of 1.0 and 1.2 with a chord of 0.5 give about 24 degrees and are
            ' flagged.
            If DistCurrent < Dist1 AndAlso DistCurrent < Dist2 Then
                addQuadToAvoidSharpEdge(i) = True
            End If
        Next

        ' removedNodes is filled only just before returning, so within one call it never stops a
        ' node from being tested.
        Dim removedNodes(NBN) As Boolean
        For i = 1 To NBN
            If Not removedNodes(i) Then
                ' A JAngles value of exactly 0 is excluded from the angle test, but such a node
                ' can still qualify through the chord flag.
                If (JAngles(i) < AngleLimit And JAngles(i) <> 0) OrElse addQuadToAvoidSharpEdge(i) Then
                    Dim iThisNode, iPrevNode, iNextNode As Integer
                    iThisNode = i
                    iPrevNode = i - 1
                    If iPrevNode < 1 Then iPrevNode = NBN
                    iNextNode = i + 1
                    If iNextNode > NBN Then iNextNode = 1

                    Dim n1, n2, n3 As Integer
                    n1 = ar_nod(iPrevNode)
                    n2 = ar_nod(iThisNode)
                    n3 = ar_nod(iNextNode)

                    Dim n4 As Integer
                    ' n4 repeats n1, so the element has only three distinct corners.
                    n4 = ar_nod(iPrevNode)

                    Dim LastValidSharpEdgeEnd As Boolean = False
                    Dim xa1, ya1, xb1, yb1 As Double 'point of the first node

                    xa1 = nodes(n1).x
                    ya1 = nodes(n1).y
                    xb1 = nodes(n2).x
                    yb1 = nodes(n2).y

                    Dim xa2, ya2, xb2, yb2 As Double

                    ' Tests the segment from the previous node to this node against every boundary
                    ' edge, including the closing edge from NBN back to 1.
                    For iSecondLine = 1 To NBN
                        Dim iIntThisNode As Integer
                        iIntThisNode = iSecondLine + 1
                        If iSecondLine = NBN Then iIntThisNode = 1

                        xa2 = nodes(ar_nod(iSecondLine)).x
                        ya2 = nodes(ar_nod(iSecondLine)).y
                        xb2 = nodes(ar_nod(iIntThisNode)).x
                        yb2 = nodes(ar_nod(iIntThisNode)).y

                        If FindIntersectionPoint(xa1, ya1, xb1, yb1, xa2, ya2, xb2, yb2, u, v, True) Then

                            ' The strict bounds leave out results with u or v exactly at 0 or 1.
                            If u > 0.0 AndAlso u < 1.0 Then
                                If v > 0.0 AndAlso v < 1.0 Then

                                    LastValidSharpEdgeEnd = True

                                    Exit For

                                End If


                            End If

                        End If
                    Next

                    If LastValidSharpEdgeEnd Then

                        removedNodes(iPrevNode) = True
                        removedNodes(iThisNode) = True
                        removedNodes(iNextNode) = True

                        ' Only a three-node loop is consumed completely here; RemoveSharpEdges
                        ' calls this method only for loops of more than 5 nodes.
                        If NBN = 3 Then
                            LoopFinished = True
                        End If

                        If Not add_element(num_elements, num_elements_allocated, elements, n1, n2, n3, n4, subregion_name, ireg, "loop_elm") Then
                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                            Return False
                        End If

                        'Now we need only to arrange the nodes of the edge.

                        Dim iNewNumbOfNodes As Integer

                        ' NewLoop is Double although it holds node numbers. With Option Strict Off
                        ' they convert back to Integer when copied into ar_nod, exactly for whole
                        ' numbers.
                        Dim NewLoop() As Double

                        iNewNumbOfNodes = NBN - 1
                        ReDim NewLoop(NBN + 1)

                        If LoopFinished Then
                            NBN = 0
                            ReDim ar_nod(NBN + 1)
                        Else
                            ' The new loop is every position except i, in the same order: NBN = 7
                            ' and i = 3 give old positions 1,2,4,5,6,7.
                            iNewNumbOfNodes = 0
                            For i2 = 1 To i - 1
                                iNewNumbOfNodes = iNewNumbOfNodes + 1
                                NewLoop(iNewNumbOfNodes) = ar_nod(i2)
                            Next i2

                            For i2 = i + 1 To NBN
                                iNewNumbOfNodes = iNewNumbOfNodes + 1
                                NewLoop(iNewNumbOfNodes) = ar_nod(i2)
                            Next i2

                            NBN = NBN - 1
                            ReDim ar_nod(NBN + 1)

                            For j2 = 1 To NBN
                                ar_nod(j2) = NewLoop(j2)
                            Next j2
                        End If

                        ret_code = Return_Code.QG_SUCCESS
                        'Successfully added quad
                        Return True

                    End If
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Triangle meshes loop ireg of subregions2 when it has more than 4 nodes, using
    ''' TriangularMeshLoop with the optional MaxMeshSize. On success TriangularMeshLoop has set the
    ''' count to 0, so the write-back empties bound_nodes and loop_nodes, leaving zero-filled arrays
    ''' of the old size. Loops of 4 nodes or fewer are left unchanged.
    ''' </summary>
    Private Function TriMeshOneRegion(ByRef dense_or_sparse As Type_Interior, ByRef coef As Double, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByVal ireg As Integer, ByRef num_subregions As Integer, ByRef subregions As Type_Subregion(), ByRef subregions1 As Type_Subregion1(), ByRef num_subregions2 As Integer, ByRef subregions2 As Type_Subregion2(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef generation_performed As Boolean(), ByRef ret_code As Return_Code, Optional ByVal MaxMeshSize As Double = 0) As Boolean
        Dim i_bound_nodes As Integer = subregions2(ireg).i_bound_nodes
        Dim ar_nod(i_bound_nodes + 1) As Integer

        For inode = 1 To i_bound_nodes

            ar_nod(inode) = subregions2(ireg).bound_nodes(inode)

        Next

        If i_bound_nodes > 4 Then
            If TriangularMeshLoop(num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated, elements, i_bound_nodes, ar_nod, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, ret_code, MaxMeshSize) Then
                Dim tArr(UBound(subregions2(ireg).bound_nodes)) As Integer
                Dim tcounter As Integer = 0
                For l As Integer = 1 To i_bound_nodes
                    tcounter += 1
                    tArr(tcounter) = ar_nod(l)
                Next
                subregions2(ireg).i_bound_nodes = tcounter
                subregions2(ireg).bound_nodes = CType(tArr.Clone, Integer())
                subregions2(ireg).i_loop_nodes = tcounter
                subregions2(ireg).loop_nodes = CType(tArr.Clone, Integer())
            End If
        End If
    End Function
    ''' <summary>
    ''' Meshes the whole loop ar_nod(1..NBN) at once. The loop becomes a udtSpArea polygon, and
    ''' PerformTriangleMesh splits it, with MaxMeshSize and True passed when MaxMeshSize is
    ''' positive, and 0 and False otherwise. Each returned point is mapped to a node index with
    ''' Add_OneNode, using DimensionsLengthTol as the merge window. Each 4-point piece becomes a
    ''' quad, and each 3-point piece a quad with its third node repeated. The loop is then emptied.
    ''' Returns False with QG_OUT_OF_MEMORY when add_element fails, otherwise True with QG_SUCCESS.
    ''' </summary>
    Private Function TriangularMeshLoop(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef NBN As Integer, ByRef ar_nod() As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code, Optional ByVal MaxMeshSize As Double = 0) As Boolean
        'This function tries to triangular mesh a region in a single loop.
        Dim n1, n2, n3, n4 As Integer
        Dim ipoint As Integer

        Dim myarea As New udtSpArea
        myarea.TotalPoints = NBN
        ReDim myarea.Points(NBN)
        With myarea
            For i = 1 To NBN
                .Points(i).X = nodes(ar_nod(i)).x
                .Points(i).Y = nodes(ar_nod(i)).y
                .Points(i).n = ar_nod(i)
            Next
            Dim LocalMeshArea() As udtSpArea
            If MaxMeshSize > 0 Then
                LocalMeshArea = .PerformTriangleMesh(myarea, MaxMeshSize, True)
            Else
                LocalMeshArea = .PerformTriangleMesh(myarea, 0, False)
            End If
            Dim totLocalMeshArea As Integer = UBound(LocalMeshArea)
            For AreaIndex = 1 To totLocalMeshArea
                For pIndex = 1 To LocalMeshArea(AreaIndex).TotalPoints
                    ' This overload takes an explicit window, here DimensionsLengthTol itself
                    ' rather than the 30-times value of the other overload, so only points very
                    ' near an existing node reuse it.
                    Add_OneNode(num_nodes, num_nodes_allocated, nodes, subregion_name, LocalMeshArea(AreaIndex).Points(pIndex).X, LocalMeshArea(AreaIndex).Points(pIndex).Y, ipoint, DimensionsLengthTol)
                    ' Point n is overwritten with the node index so the element pass below can
                    ' read corners directly.
                    LocalMeshArea(AreaIndex).Points(pIndex).n = ipoint
                Next
            Next
            For AreaIndex = 1 To totLocalMeshArea
                If LocalMeshArea(AreaIndex).TotalPoints = 4 Then
                    n1 = LocalMeshArea(AreaIndex).Points(1).n
                    n2 = LocalMeshArea(AreaIndex).Points(2).n
                    n3 = LocalMeshArea(AreaIndex).Points(3).n
                    n4 = LocalMeshArea(AreaIndex).Points(4).n
                ElseIf LocalMeshArea(AreaIndex).TotalPoints = 3 Then
                    n1 = LocalMeshArea(AreaIndex).Points(1).n
                    n2 = LocalMeshArea(AreaIndex).Points(2).n
                    n3 = LocalMeshArea(AreaIndex).Points(3).n
                    ' A triangle is stored as a quad whose fourth node equals its third.
                    n4 = LocalMeshArea(AreaIndex).Points(3).n
                End If


                If Not add_element(num_elements, num_elements_allocated, elements, n1, n2, n3, n4, subregion_name, ireg, "loop_elm") Then
                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                    Return False
                End If
            Next
        End With
        ' The loop is consumed: callers see NBN = 0 and a fresh zero array.
        NBN = 0
        ReDim ar_nod(NBN + 1)
        ret_code = Return_Code.QG_SUCCESS
        Return True
    End Function

    ''' <summary>
    ''' Closes one quad (prev, a, b, next-of-b) over a pair of consecutive nodes a and b and removes
    ''' both from the loop. Pairs are marked in two passes. The first takes both angles under 110
    ''' degrees with either a short edge a-b or a near-square outline. The second takes two angles
    ''' summing under 185 degrees, each nonzero and more than 18 degrees from straight, on a short
    ''' edge. The first adjacent marked pair whose closing chord crosses no boundary edge is used.
    ''' Returns True after one quad, with NBN lowered by 2, or set to 0 for a 4-node loop; otherwise
    ''' returns False.
    ''' </summary>
    Private Function RemoveConsecutiveAngleQuad(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef NBN As Integer, ByRef ar_nod() As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code) As Boolean
        ' This function closes a quad on two consecutive nodes of the loop
        ' and removes both nodes from the loop.

        Dim u, v As Double
        Dim toadd As Boolean

        ' The short-edge threshold is a third of RunMaxMeshSize, e.g. 0.3 when that is 0.9.
        Dim MaxMeshSize As Double = RunMaxMeshSize / 3
        Dim Dist(), JAngles() As Double
        Dim AngleIJ As Double
        Dim FoundIJAngleMax As Boolean = False

        ReDim JAngles(NBN)
        ReDim Dist(NBN)

        Dim QuadNodes() As Boolean
        Dim AngleLimit, AngleSumLimit As Double

        For i = 1 To NBN
            Dim iThisNode, iPrevNode, iNextNode As Integer
            iThisNode = i
            iPrevNode = i - 1
            If iPrevNode < 1 Then iPrevNode = NBN
            iNextNode = i + 1
            If iNextNode > NBN Then iNextNode = 1

            Dim jSharpNode1, jSharpNode2, jSharpNode3 As Integer
            jSharpNode1 = ar_nod(iThisNode)
            jSharpNode2 = ar_nod(iPrevNode)
            jSharpNode3 = ar_nod(iNextNode)

            AngleIJ = d_angle(nodes(jSharpNode1).x, nodes(jSharpNode1).y, _
                    nodes(jSharpNode3).x, nodes(jSharpNode3).y, _
                    nodes(jSharpNode2).x, nodes(jSharpNode2).y)
            JAngles(i) = AngleIJ
            ' Dist(i) is the length of the edge from node i to node i+1, wrapping at the end,
            ' which is the edge shared by the pair (i, i+1).
            Dist(i) = Math.Sqrt((nodes(jSharpNode1).x - nodes(jSharpNode3).x) ^ 2 + (nodes(jSharpNode1).y - nodes(jSharpNode3).y) ^ 2)

        Next

        ReDim QuadNodes(NBN)
        ' 110 degrees is about 1.92 radians and 185 degrees about 3.23.
        AngleLimit = 110.0# * Math.PI / 180.0#
        AngleSumLimit = 185.0# * Math.PI / 180.0#

        'Two consecutive angles smaller than the limit
        For i = 1 To NBN
            Dim iThisNode As Integer = i
            Dim iNextNode As Integer = i + 1
            If iNextNode > NBN Then iNextNode = 1
            ' Both corners must be under 110 degrees. Assigning i = i + 1 inside the For makes the
            ' loop skip the partner node, so pairs marked in this pass do not overlap.
            If JAngles(iThisNode) < AngleLimit AndAlso JAngles(iNextNode) < AngleLimit Then
                If Dist(i) < MaxMeshSize Then
                    QuadNodes(iThisNode) = True
                    QuadNodes(iNextNode) = True
                    i = i + 1
                Else
                    Dim SideLength As Double
                    Dim iPrevNode As Integer = i - 1
                    If iPrevNode < 1 Then iPrevNode = NBN
                    Dim iNextNextNode As Integer = iNextNode + 1
                    If iNextNextNode > NBN Then iNextNextNode = 1
                    Dim n1 As Integer = ar_nod(iPrevNode)
                    Dim n2 As Integer = ar_nod(iThisNode)
                    Dim n3 As Integer = ar_nod(iNextNode)
                    Dim n4 As Integer = ar_nod(iNextNextNode)
                    SideLength = Math.Sqrt((nodes(n2).x - nodes(n3).x) ^ 2 + (nodes(n2).y - nodes(n3).y) ^ 2)
                    ' For a long edge the pair is still taken when the opposite chord, prev to
                    ' next-next, is less than 1.15 times edge a-b. An edge of 2.0 with a chord of
                    ' 2.2 (ratio 1.1) qualifies; a chord of 2.4 (ratio 1.2) does not.
                    If Math.Sqrt((nodes(n1).x - nodes(n4).x) ^ 2 + (nodes(n1).y - nodes(n4).y) ^ 2) / SideLength < 1.15 Then
                        QuadNodes(iThisNode) = True
                        QuadNodes(iNextNode) = True
                        i = i + 1
                    End If
                End If
            End If
        Next

        'Two consecutive short angles that are neither zero nor flat
        For i = 1 To NBN
            Dim iThisNode As Integer = i
            Dim iNextNode As Integer = i + 1
            If iNextNode > NBN Then iNextNode = 1
            ' This pass catches pairs missed above. Angles of 80 and 95 degrees (sum 175, under
            ' 185) on a short edge are marked, while a near-straight angle such as 170 degrees is
            ' excluded because it lies within 18 degrees of PI.
            If JAngles(iThisNode) + JAngles(iNextNode) < AngleSumLimit AndAlso JAngles(iThisNode) <> 0 AndAlso _
               Math.Abs(JAngles(iThisNode) - Math.PI) > Math.PI / 10 AndAlso JAngles(iNextNode) <> 0 AndAlso _
               Math.Abs(JAngles(iNextNode) - Math.PI) > Math.PI / 10 AndAlso Dist(i) < MaxMeshSize Then
                QuadNodes(iThisNode) = True
                QuadNodes(iNextNode) = True
                i = i + 1
            End If
        Next

        For i = 1 To NBN
            Dim iThisNode, iPrevNode, iNextNode As Integer
            iThisNode = i
            iPrevNode = i - 1
            If iPrevNode < 1 Then iPrevNode = NBN
            iNextNode = i + 1
            If iNextNode > NBN Then iNextNode = 1

            ' This scan takes any two adjacent marked nodes, which can straddle two marked pairs:
            ' marks on 2,3 and 4,5 also offer (3,4). Candidates are tried in order until one
            ' passes the crossing test.
            If QuadNodes(iThisNode) AndAlso QuadNodes(iNextNode) Then
                Dim iNextNextNode As Integer = iNextNode + 1
                If iNextNextNode > NBN Then iNextNextNode = 1

                Dim n1, n2, n3, n4 As Integer
                n1 = ar_nod(iPrevNode)
                n2 = ar_nod(iThisNode)
                n3 = ar_nod(iNextNode)
                n4 = ar_nod(iNextNextNode)

                Dim LastValidSharpEdgeEnd As Boolean = False
                Dim xa1, ya1, xb1, yb1 As Double

                xa1 = nodes(n1).x
                ya1 = nodes(n1).y
                xb1 = nodes(n4).x
                yb1 = nodes(n4).y

                Dim xa2, ya2, xb2, yb2 As Double

                For iSecondLine As Integer = 1 To NBN
                    Dim iIntThisNode As Integer
                    iIntThisNode = iSecondLine + 1
                    If iIntThisNode > NBN Then iIntThisNode = 1

                    xa2 = nodes(ar_nod(iSecondLine)).x
                    ya2 = nodes(ar_nod(iSecondLine)).y
                    xb2 = nodes(ar_nod(iIntThisNode)).x
                    yb2 = nodes(ar_nod(iIntThisNode)).y

                    ' The chord from n1 to n4 becomes the quad's inner side. A crossing with any
                    ' boundary edge, with parameters strictly inside (0,1), rejects this pair and
                    ' the scan moves on.
                    If FindIntersectionPoint(xa1, ya1, xb1, yb1, xa2, ya2, xb2, yb2, u, v, False) Then
                        If u > 0.0 AndAlso u < 1.0 Then
                            If v > 0.0 AndAlso v < 1.0 Then

                                LastValidSharpEdgeEnd = True

                                Exit For

                            End If
                        End If
                    End If

                Next

                If Not LastValidSharpEdgeEnd Then

                    If Not add_element(num_elements, num_elements_allocated, elements, n1, n2, n3, n4, subregion_name, ireg, "loop_elm") Then
                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                        Return False
                    End If

                    'Now we need only to arrange the nodes of the edge.

                    If NBN = 4 Then
                        toadd = True
                    End If

                    If toadd = True Then
                        NBN = 0
                        ReDim ar_nod(NBN + 1)
                    Else
                        Dim iNewArNodIndex As Integer = 0
                        Dim NewLoopArNod(NBN + 1) As Integer

                        ' The rebuilt loop starts at the node after the pair and walks forward,
                        ' wrapping, up to the previous node. NBN = 8 with the pair at 3 and 4
                        ' gives 5,6,7,8,1,2; a pair at 8 and 1 gives 2..7.
                        Dim IndexArrNod As Integer = iNextNextNode - 1

                        Do
                            IndexArrNod += 1
                            If IndexArrNod > NBN Then IndexArrNod = 1
                            iNewArNodIndex += 1
                            NewLoopArNod(iNewArNodIndex) = ar_nod(IndexArrNod)
                        Loop While IndexArrNod <> iPrevNode

                        NBN = NBN - 2
                        ReDim ar_nod(NBN + 1)

                        For j2 = 1 To NBN
                            ar_nod(j2) = NewLoopArNod(j2)
                        Next j2
                    End If

                    ret_code = Return_Code.QG_SUCCESS
                    'Successfully added quad
                    Return True

                End If
            End If
        Next


        ' Reaching here means no pair passed the crossing test, and FoundIJAngleMax is still
        ' False.
        Return FoundIJAngleMax
    End Function
    ''' <summary>
    ''' Closes a strip of quads between two right-angled corners of the loop. It first looks for two
    ''' adjacent nodes both within 2 degrees of 90. Failing that, it looks for a right angle
    ''' followed by a run of near-straight nodes ending in another right angle, where the edges
    ''' leaving the two corners outward have equal length, FindIntersectionPoint reports no hit
    ''' between the chord joining their far ends and the boundary, and no other node lies near that
    ''' chord. For a run, it adds one quad per straight node plus one and removes both corners. For
    ''' an adjacent pair, it hands the loop to RemoveConsecutiveAngleQuad. Returns True when
    ''' elements were added.
    ''' </summary>
    Private Function RemoveRectanglePieces(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef NBN As Integer, ByRef ar_nod() As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code) As Boolean
        ' This function closes a strip of quads between two right angles of the loop.

        Dim cx, cy As Double
        Dim temp_node As Integer

        Dim JAngles() As Double
        Dim AngleIJ As Double
        Dim toadd As Boolean = False

        ReDim JAngles(NBN)

        Dim VAngleLim As Double
        Dim iFound As Integer
        Dim VFoundPos(,) As Integer

        For i = 1 To NBN
            Dim iThisNode, iPrevNode, iNextNode As Integer
            iThisNode = i
            iPrevNode = i - 1
            If iPrevNode < 1 Then iPrevNode = NBN
            iNextNode = i + 1
            If iNextNode > NBN Then iNextNode = 1

            Dim jSharpNode1, jSharpNode2, jSharpNode3 As Integer
            jSharpNode1 = ar_nod(iThisNode)

            jSharpNode2 = ar_nod(iPrevNode)

            jSharpNode3 = ar_nod(iNextNode)


            AngleIJ = d_angle(nodes(jSharpNode1).x, nodes(jSharpNode1).y, _
                    nodes(jSharpNode3).x, nodes(jSharpNode3).y, _
                    nodes(jSharpNode2).x, nodes(jSharpNode2).y)


            JAngles(i) = AngleIJ

        Next

        ' 2 degrees is about 0.0349 radians; both searches use it as the tolerance around 90 and
        ' 180 degrees.
        VAngleLim = 2 * Math.PI / 180
        iFound = 0
        ReDim VFoundPos(3, iFound)

        For j As Integer = 1 To NBN
            ' The first search takes the first two consecutive right angles, recorded with 0 nodes
            ' between them, and stops at that hit.
            If Math.Abs(JAngles(j) - Math.PI / 2) < VAngleLim Then
                Dim nextpos As Integer = j + 1
                If j = NBN Then nextpos = 1
                If Math.Abs(JAngles(nextpos) - Math.PI / 2) < VAngleLim Then
                    iFound += 1
                    ReDim Preserve VFoundPos(3, iFound)
                    VFoundPos(1, iFound) = j
                    VFoundPos(2, iFound) = nextpos
                    VFoundPos(3, iFound) = 0
                    j = nextpos
                End If
            End If
            If iFound > 0 Then Exit For
        Next

        If iFound = 0 Then
            For j As Integer = 1 To NBN
                If Math.Abs(JAngles(j) - Math.PI / 2) < VAngleLim Then
                    Dim nextpos As Integer = j + 1
                    If nextpos > NBN Then nextpos = 1
                    Dim maxincrement As Integer = 0
                    ' Walks forward from right angle j over near-straight nodes, counting them in
                    ' maxincrement. Any other angle ends the walk without a record.
                    Do Until nextpos = j
                        If Math.Abs(JAngles(nextpos) - Math.PI / 2) < VAngleLim Then
                            Dim iBeforeNode As Integer = j - 1
                            If iBeforeNode < 1 Then iBeforeNode = NBN
                            Dim iThisNode As Integer = j
                            Dim iSecondNode As Integer = nextpos
                            Dim iSecondNodeNext As Integer = nextpos + 1
                            If iSecondNodeNext > NBN Then iSecondNodeNext = 1

                            iBeforeNode = ar_nod(iBeforeNode)
                            iThisNode = ar_nod(iThisNode)
                            iSecondNode = ar_nod(iSecondNode)
                            iSecondNodeNext = ar_nod(iSecondNodeNext)
                            ' sLen is the edge into corner j from its previous node, and sLen2 the
                            ' edge out of the second corner to its next node. With equal lengths,
                            ' the two corners and these outer neighbours outline a rectangle whose
                            ' long side is the straight run.
                            Dim sLen As Double = Math.Sqrt((nodes(iBeforeNode).x - nodes(iThisNode).x) ^ 2 + _
                                    (nodes(iBeforeNode).y - nodes(iThisNode).y) ^ 2)
                            Dim sLen2 As Double = Math.Sqrt((nodes(iSecondNode).x - nodes(iSecondNodeNext).x) ^ 2 + _
                                (nodes(iSecondNode).y - nodes(iSecondNodeNext).y) ^ 2)

                            Dim ix1 As Double = nodes(iBeforeNode).x
                            Dim iy1 As Double = nodes(iBeforeNode).y
                            Dim ix2 As Double = nodes(iSecondNodeNext).x
                            Dim iy2 As Double = nodes(iSecondNodeNext).y

                            Dim FoundIntersectionToRemove As Boolean = False
                            For i4 As Integer = 1 To NBN
                                ' Edges that have either end node of the chord as an endpoint are
                                ' not tested.
                                If ar_nod(i4) <> iBeforeNode AndAlso ar_nod(i4) <> iSecondNodeNext Then
                                    Dim iLine4IniNode As Integer = i4 + 1
                                    If iLine4IniNode > NBN Then iLine4IniNode = 1
                                    If ar_nod(iLine4IniNode) <> iBeforeNode AndAlso ar_nod(iLine4IniNode) <> iSecondNodeNext Then
                                        Dim ixa As Double = nodes(ar_nod(i4)).x
                                        Dim iya As Double = nodes(ar_nod(i4)).y
                                        Dim ixb As Double = nodes(ar_nod(iLine4IniNode)).x
                                        Dim iyb As Double = nodes(ar_nod(iLine4IniNode)).y
                                        If FindIntersectionPoint(ix1, iy1, ix2, iy2, ixa, iya, ixb, iyb, cx, cy, False) Then
                                            FoundIntersectionToRemove = True
                                        End If
                                    End If
                                End If
                            Next

                            If Not FoundIntersectionToRemove Then
                                ' The two leg lengths must agree within twice DimensionsLengthTol.
                                If Math.Abs(sLen - sLen2) < (DimensionsLengthTol * 2) Then
                                    'Need to check if there is no other closer point.
                                    Dim NodeMinHD As Boolean = False
                                    For i4 As Integer = 1 To NBN
                                        ix1 = nodes(iBeforeNode).x
                                        iy1 = nodes(iBeforeNode).y
                                        ix2 = nodes(iSecondNodeNext).x
                                        iy2 = nodes(iSecondNodeNext).y
                                        If ar_nod(i4) <> iBeforeNode AndAlso ar_nod(i4) <> iSecondNodeNext Then
                                            Dim ix3 As Double = nodes(ar_nod(i4)).x
                                            Dim iy3 As Double = nodes(ar_nod(i4)).y
                                            ' Any other boundary node within 30 times
                                            ' DimensionsLengthTol of the chord line rejects the
                                            ' strip, so no existing node is left lying on the new
                                            ' side.
                                            If DistanceBetweenLineAndPoint(ix1, iy1, ix2, iy2, ix3, iy3) < DimensionsLengthTol * 30 Then
                                                NodeMinHD = True
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If Not NodeMinHD Then
                                        iFound += 1
                                        ReDim Preserve VFoundPos(3, iFound)
                                        VFoundPos(1, iFound) = j
                                        VFoundPos(2, iFound) = nextpos
                                        VFoundPos(3, iFound) = maxincrement
                                        j = nextpos
                                    End If
                                End If
                            End If
                            ' Whatever the outcome, the walk stops at the first right angle it
                            ' meets.
                            Exit Do
                        ElseIf Math.Abs(JAngles(nextpos) - (Math.PI)) < VAngleLim Then
                            nextpos = nextpos + 1
                            maxincrement += 1
                            If nextpos > NBN Then nextpos = 1
                        Else
                            Exit Do
                        End If
                    Loop
                End If
                If iFound > 0 Then Exit For
            Next
        End If

        ' Both searches stop at their first record, so iFound is 0 or 1 and this loop runs at most
        ' once, reading entry iFound.
        For iloop = 1 To iFound
            Dim FirstPoint As Integer = VFoundPos(1, iFound)
            Dim SecondPoint As Integer = VFoundPos(2, iFound)
            Dim NNodesToDivide As Integer = VFoundPos(3, iFound)
            ' ar_nod2 is a copy in which consumed positions are set to 0 and straight nodes are
            ' replaced by the new chord nodes; its non-zero entries become the new loop.
            Dim ar_nod2() As Integer = CType(ar_nod.Clone, Integer())
            If NNodesToDivide > 0 Then
                Dim iStartFirstLine As Integer = FirstPoint
                Dim iPrevNode As Integer = FirstPoint - 1
                If iPrevNode < 1 Then iPrevNode = NBN
                Dim iEndSecondLine As Integer = SecondPoint + 1
                If iEndSecondLine > NBN Then iEndSecondLine = 1

                ' LastEnd and LastX are the chord's end nodes, before the first corner and after
                ' the second. BeforeX is the chord node reached so far.
                Dim BeforeX As Integer = ar_nod(iPrevNode)
                Dim LastEnd As Integer = ar_nod(iPrevNode)
                Dim LastX As Integer = ar_nod(iEndSecondLine)

                ar_nod2(FirstPoint) = 0
                ar_nod2(SecondPoint) = 0

                Dim jjj As Integer = 0

                ' Worked case: a corner at p5, straight nodes p6 and p7, a corner at p8, and the
                ' chord from p4 to p9. The quads are (p4,p5,p6,new1), (new1,p6,p7,new2) and
                ' (new2,p7,p8,p9), with new1 and new2 at 1/3 and 2/3 of the chord. The loop
                ' becomes ...p4,new1,new2,p9... and NBN falls by 2.
                For l = 1 To NNodesToDivide + 1
                    Dim CurrentX1 As Integer = BeforeX
                    Dim CurrentY1 As Integer = ar_nod(iStartFirstLine)
                    iStartFirstLine = iStartFirstLine + 1
                    If iStartFirstLine > NBN Then iStartFirstLine = 1
                    Dim CurrentY2 As Integer = ar_nod(iStartFirstLine)
                    Dim CurrentX2 As Integer
                    Dim ModifiedCoordinates As Boolean = False
                    If l = NNodesToDivide + 1 Then
                        CurrentX2 = ar_nod(iEndSecondLine)
                    Else
                        'Need to create a node
                        Dim newx1 As Double = nodes(LastEnd).x + (nodes(LastX).x - nodes(LastEnd).x) / (NNodesToDivide + 1) * l
                        ' The new node lies at fraction l/(NNodesToDivide+1) along the chord from
                        ' LastEnd to LastX; newx2 holds its y value.
                        Dim newx2 As Double = nodes(LastEnd).y + (nodes(LastX).y - nodes(LastEnd).y) / (NNodesToDivide + 1) * l
                        If Not Add_OneNode(num_nodes, num_nodes_allocated, nodes, subregion_name, newx1, newx2, temp_node) Then
                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                            Return False
                        End If
                        CurrentX2 = temp_node
                        ' Add_OneNode reuses an existing node within its window. When the returned
                        ' index is not the last node, the point counts as merged: its loop slot is
                        ' cleared, and jjj counts it so NBN can drop by the same amount.
                        If temp_node <> num_nodes Then
                            ModifiedCoordinates = True
                        End If
                    End If
                    If Not add_element(num_elements, num_elements_allocated, elements, CurrentX1, CurrentY1, CurrentY2, CurrentX2, subregion_name, ireg, "loop_elm") Then
                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                        Return False
                    End If
                    BeforeX = CurrentX2
                    If Not ModifiedCoordinates Then
                        ar_nod2(iStartFirstLine) = CurrentX2
                    Else
                        ar_nod2(iStartFirstLine) = 0
                        jjj += 1
                    End If
                    ' The boundary slot of the last step is the second corner, which leaves the
                    ' loop.
                    If l = NNodesToDivide + 1 Then
                        ar_nod2(iStartFirstLine) = 0
                    End If
                Next l

                ' ar_nod2 is compacted into ar_nod in order, and the count drops by the two
                ' corners plus any merged chord nodes.
                ReDim ar_nod(NBN + 1)
                Dim jjj2 As Integer = 0
                For m As Integer = 1 To NBN
                    If ar_nod2(m) <> 0 Then
                        jjj2 += 1
                        ar_nod(jjj2) = ar_nod2(m)
                    End If
                Next
                NBN = NBN - 2 - jjj
                toadd = True
            Else
                'this loop did not work, so try another one.
                If NNodesToDivide = 0 Then
                    ' No straight nodes between the corners means the two right angles are
                    ' adjacent. RemoveConsecutiveAngleQuad then tries the loop as it stands, and a
                    ' success ends this call with True.
                    If RemoveConsecutiveAngleQuad(num_nodes, num_nodes_allocated, nodes, _
                       num_elements, num_elements_allocated, elements, NBN, ar_nod, _
                       subregion_name, ireg, ret_code) Then Return True
                End If
            End If
        Next

        Return toadd
    End Function
    ''' <summary>
    ''' Computes the d_angle of every node of ar_nod into JAngles and returns FoundIJAngleMax, which
    ''' stays False. Neither NBN nor ar_nod is changed.
    ''' </summary>
    Private Function SplitIntoTwoLoops(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes As Type_Node(), ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements As Type_Element(), ByRef NBN As Integer, ByRef ar_nod() As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code) As Boolean

        Dim JAngles() As Double
        Dim AngleIJ As Double
        Dim FoundIJAngleMax As Boolean = False

        ReDim JAngles(NBN)

        For i = 1 To NBN
            Dim iThisNode, iPrevNode, iNextNode As Integer
            iThisNode = i
            iPrevNode = i - 1
            If iPrevNode < 1 Then iPrevNode = NBN
            iNextNode = i + 1
            If iNextNode > NBN Then iNextNode = 1

            Dim jSharpNode1, jSharpNode2, jSharpNode3 As Integer
            jSharpNode1 = ar_nod(iThisNode)

            jSharpNode2 = ar_nod(iPrevNode)

            jSharpNode3 = ar_nod(iNextNode)


            AngleIJ = d_angle(nodes(jSharpNode1).x, nodes(jSharpNode1).y, _
                    nodes(jSharpNode3).x, nodes(jSharpNode3).y, _
                    nodes(jSharpNode2).x, nodes(jSharpNode2).y)


            JAngles(i) = AngleIJ

        Next

        Return FoundIJAngleMax
    End Function

    ''' <summary>
    ''' Returns in nodeNumber the index of a node at (x, y). An existing node is reused when both
    ''' its x and its y differ by less than 30 times DimensionsLengthTol, which is a square window
    ''' rather than a circle: offsets of 0.9 of the window in both x and y still match, although the
    ''' distance is about 1.27 of it. Otherwise a node is appended and the array is grown by
    ''' reallocate_nodes once the count passes num_nodes_allocated. The search is linear and takes
    ''' the lowest matching index. Returns False only when growing fails.
    ''' </summary>
    Friend Function Add_OneNode(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef subregion_name As String, ByRef x As Double, ByRef y As Double, ByRef nodeNumber As Integer) As Boolean
        Dim tolerance As Double = DimensionsLengthTol * 30

        Dim n As Integer
        For n = 1 To num_nodes
            If Math.Abs(nodes(n).x - x) < tolerance AndAlso Math.Abs(nodes(n).y - y) < tolerance Then
                nodeNumber = n
                Return True
            End If
        Next
        num_nodes = num_nodes + 1

        If num_nodes > num_nodes_allocated Then
            If reallocate_nodes(nodes, num_nodes_allocated) = False Then
                Dim txt As String = "Out of memory in loop_elm() for nodes()\n"
                messegef(txt)
                Return False
            End If
        End If
        ' A new node is marked BELONGS_TO_SUBREGION and named after the subregion, the same as the
        ' nodes loop_elm creates directly.
        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(num_nodes).name, subregion_name)
        nodes(num_nodes).x = x
        nodes(num_nodes).y = y
        nodeNumber = num_nodes
        Return True
    End Function
    ''' <summary>
    ''' Same as the overload above, but using the caller's Tolerance instead of 30 times
    ''' DimensionsLengthTol. TriangularMeshLoop passes DimensionsLengthTol itself, a window 30 times
    ''' narrower.
    ''' </summary>
    Friend Function Add_OneNode(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef subregion_name As String, ByRef x As Double, ByRef y As Double, ByRef nodeNumber As Integer, ByVal Tolerance As Double) As Boolean
        Dim n As Integer
        For n = 1 To num_nodes
            If Math.Abs(nodes(n).x - x) < Tolerance AndAlso Math.Abs(nodes(n).y - y) < Tolerance Then
                nodeNumber = n
                Return True
            End If
        Next

        num_nodes = num_nodes + 1

        If num_nodes > num_nodes_allocated Then
            If reallocate_nodes(nodes, num_nodes_allocated) = False Then
                Dim txt As String = "Out of memory in loop_elm() for nodes()\n"
                messegef(txt)
                Return False
            End If
        End If
        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(num_nodes).name, subregion_name)
        nodes(num_nodes).x = x
        nodes(num_nodes).y = y
        nodeNumber = num_nodes
        Return True
    End Function

    ''' <summary>
    ''' Entry point. Meshes every loop in subregions2 and returns False when a stage reports a
    ''' failure that stops the run, True otherwise. The preparation steps run first and in a fixed
    ''' order, because each later step reads loop lists that earlier ones rewrote. Each loop is then
    ''' handled by the first method that succeeds among loop_46 (3 to 6 nodes), is_rectangular
    ''' (DENSE or FINE only) and the boundary walk, with a triangle mesh as the fallback. A stopped
    ''' run exits through clean_up, leaving the loops not yet handled untouched.
    ''' </summary>
    Public Function loop_elm(ByRef dense_or_sparse As Type_Interior, _
    ByRef coef As Double, _
    ByRef num_nodes As Integer, _
    ByRef num_nodes_allocated As Integer, _
    ByRef nodes As Type_Node(), _
    ByRef num_subregions As Integer, _
    ByRef subregions As Type_Subregion(), _
    ByRef subregions1 As Type_Subregion1(), _
    ByRef num_subregions2 As Integer, _
    ByRef subregions2 As Type_Subregion2(), _
    ByRef num_elements As Integer, _
    ByRef num_elements_allocated As Integer, _
    ByRef elements As Type_Element(), _
    ByRef generation_performed As Boolean(), _
    ByRef ret_code As Return_Code, _
    Optional ByVal PerformInitialChecks As Boolean = True, _
    Optional ByVal MaxMeshSize As Double = 0) _
    As Boolean

        ' Angle limits in radians: 110 degrees (about 1.92) marks sharp corners, 240 (about 4.19)
        ' marks reflex ones, and 190 (about 3.32) bounds the neighbour angle in the sticking test.
        ' TWO_PI marks a spike where the boundary doubles back.
        Const ANGLE_110 As Double = 110.0# * Math.PI / 180.0#
        Const ANGLE_190 As Double = 190.0# * Math.PI / 180.0#
        Const ANGLE_240 As Double = 240.0# * Math.PI / 180.0#
        Const TWO_PI As Double = 2.0# * Math.PI

        ' These counts are taken before a loop's boundary walk; jump_out_of_loop restores them to
        ' discard a failed walk.
        Dim elements_saved, nodes_saved As Integer
        Dim xn, yn, xo, yo, xa, ya, x1, y1, x3, y3 As Double
        Dim can_perform_sticking, RegionMeshed As Boolean
        Dim SubRegionArea As udtSpArea

        Dim ireg, i, i_bound_nodes, i_alfa1_max_save As Integer
        Dim n_first, n_second, n_third, n_end, n_end_prev As Integer
        Dim n_this, n_next, n_prev, n_nx2, n_nx3, n_prev2 As Integer
        Dim nbn, maxNumberOfNodesForGenerationOfLoop As Integer
        Dim ar_nod(0) As Integer
        Dim Alfa(0) As Double
        Dim Alfa1, Alfa2, Alfa3, Alfa4, xt, yt, coar As Double
        Dim teta, l_mean, l_2, alfa1_max, teta_f, l_f As Double
        ' Passed to bisectin as its scale, so bisector points sit at the mean of the two edge
        ' lengths; coef is applied separately afterwards.
        Dim coef_bisect As Double = 1.0#
        Dim sticking_limit As Double = STICKING_LIMIT1
        Dim MeshingSucceeded As Boolean = True

        ' Splitting comes first, so every later stage, including the size of generation_performed,
        ' sees the final set of loops.
        DivideLoopIntoTwoForNearPoints(dense_or_sparse, coef, num_nodes, num_nodes_allocated, _
           nodes, num_subregions, subregions, subregions1, num_subregions2, _
           subregions2, num_elements, num_elements_allocated, elements, _
           generation_performed, ret_code)
        DivideLoopForParallelCloseLines(dense_or_sparse, coef, num_nodes, num_nodes_allocated, _
           nodes, num_subregions, subregions, subregions1, num_subregions2, _
           subregions2, num_elements, num_elements_allocated, elements, _
           generation_performed, ret_code)

        ' ReDim without Preserve sizes the flags to the loop count after splitting and resets them
        ' all to False.
        ReDim generation_performed(num_subregions2 + 1)

        Dim SymetricalLoops(,) As Integer = FindSymetricalLoops(num_subregions, subregions, subregions1, num_subregions2, subregions2, nodes)

        ' Indexed by loop, these hold the sticking decision, the sticking limit and the
        ' start-rotated node order recorded when a loop begins its boundary walk, for reuse by a
        ' later matching loop.
        Dim AllFoundNodges(num_subregions2) As Boolean
        Dim AllFoundAngles(num_subregions2) As Double
        Dim AllBN(num_subregions2) As Bound_nodes

        ReDim SymetricalLoops(num_subregions2, 4)

        Dim loopN As Integer
        Dim subReg() As Type_BoundLoop

        If DO_EXTRA Then
            If PerformInitialChecks Then 'Run initial checks on multiples
                ' Symmetric loops are meshed whole only when both DO_EXTRA and
                ' PerformInitialChecks hold. A meshed loop is emptied, so the steps below pass
                ' over it.
                SymmetricalLoopMeshing(dense_or_sparse, coef, num_nodes, num_nodes_allocated, nodes, num_subregions, subregions, subregions1, num_subregions2, subregions2, num_elements, num_elements_allocated, elements, generation_performed, ret_code)
                loopN = num_subregions2
                ' subReg is a snapshot of the current loops (count, region and a cloned node list)
                ' built for display; editing it does not touch subregions2.
                ReDim subReg(num_subregions2)
                For iloop = 1 To num_subregions2
                    With subReg(iloop)
                        .i_loop_nodes = subregions2(iloop).i_bound_nodes
                        .ireg = subregions2(iloop).ireg
                        .loop_nodes = CType(subregions2(iloop).bound_nodes.Clone, Integer())
                    End With
                Next
                DisplayInformationByForm(num_nodes, num_elements, loopN, nodes, elements, _
                                                 "Boundary First Loop", subReg, False, False, False, False, False)
            End If
        End If
        ' Corner removal shrinks loops of more than 5 nodes before the per-loop pass below reads
        ' their counts.
        RemoveSharpEdges(dense_or_sparse, coef, num_nodes, num_nodes_allocated, nodes, num_subregions, subregions, subregions1, num_subregions2, subregions2, num_elements, num_elements_allocated, elements, generation_performed, ret_code)

        loopN = num_subregions2
        ReDim subReg(num_subregions2)
        For iloop = 1 To num_subregions2
            With subReg(iloop)
                .i_loop_nodes = subregions2(iloop).i_bound_nodes
                .ireg = subregions2(iloop).ireg
                .loop_nodes = CType(subregions2(iloop).bound_nodes.Clone, Integer())
            End With
        Next
        DisplayInformationByForm(num_nodes, num_elements, loopN, nodes, elements, _
                                         "Boundary First Loop", subReg, False, False, False, False, False)

        For ireg = 1 To num_subregions2

            ' nbn is the count after all preparation; an emptied loop has 0 and is treated as
            ' meshed.
            nbn = subregions2(ireg).i_bound_nodes
            ReDim ar_nod(nbn + 1)
            Dim SymetricalLoopStarted As Boolean

            For i = 1 To nbn
                ar_nod(i) = subregions2(ireg).bound_nodes(i)
            Next i

            ' Loops of 0 to 2 nodes are treated as meshed, and loops of 3 to 6 nodes go to loop_46
            ' with that count.
            If nbn = 6 OrElse nbn = 5 OrElse nbn = 4 OrElse _
                    nbn = 3 OrElse nbn = 2 _
               OrElse nbn = 1 OrElse nbn = 0 Then

                If nbn = 3 Then
                    maxNumberOfNodesForGenerationOfLoop = 3

                ElseIf nbn = 4 Then
                    maxNumberOfNodesForGenerationOfLoop = 4

                ElseIf nbn = 5 Then
                    maxNumberOfNodesForGenerationOfLoop = 5

                ElseIf nbn = 6 Then
                    maxNumberOfNodesForGenerationOfLoop = 6

                ElseIf nbn = 0 OrElse nbn = 1 OrElse nbn = 2 Then
                    RegionMeshed = True
                    GoTo jump_out_of_loop

                Else
                    MeshingSucceeded = False
                    ret_code = Return_Code.MESHING_UNSUCCESSFUL
                    Exit For

                End If

                ' If loop_46 fails, the loop falls through to the rectangular test and the
                ' boundary walk below.
                RegionMeshed = loop_46(num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated, elements, _
                maxNumberOfNodesForGenerationOfLoop, ar_nod, subregions(subregions2(ireg).ireg).name, _
                subregions2(ireg).ireg, ret_code)

                If RegionMeshed Then

                    ' generation_performed stays False for loops closed here and by
                    ' is_rectangular. It is set True only after a boundary walk or the triangle
                    ' fallback.
                    generation_performed(ireg) = False
                    subregions2(ireg).i_loop_nodes = 0

                    If UBound(ar_nod) > 0 Then ReDim ar_nod(0)
                    GoTo jump_out_of_loop

                End If

            End If

            ' is_rectangular is tried only for DENSE or FINE interiors; other interior types go
            ' straight to the boundary walk.
            If dense_or_sparse = Type_Interior.DENSE Or
                dense_or_sparse = Type_Interior.FINE Then

                RegionMeshed = is_rectangular(nbn, ar_nod, nodes, num_nodes, num_nodes_allocated, elements, _
                num_elements, num_elements_allocated, subregions(subregions2(ireg).ireg).name, _
                                subregions2(ireg).ireg, ret_code)

            Else
                RegionMeshed = False

            End If

            If RegionMeshed Then

                generation_performed(ireg) = False
                subregions2(ireg).i_loop_nodes = 0

                If UBound(ar_nod) > 0 Then ReDim ar_nod(0)

            Else

                ' A failed rectangular test that leaves QG_SUCCESS in ret_code moves on to the
                ' boundary walk. Any other code stops the whole run without trying the remaining
                ' loops.
                If ret_code = Return_Code.QG_SUCCESS Then
                    If UBound(ar_nod) > 0 Then ReDim ar_nod(0)
                Else
                    MeshingSucceeded = False
                    If UBound(ar_nod) > 0 Then ReDim ar_nod(0)
                    'because generation failed
                    Exit For
                End If

                '/* secondloop */
                i_alfa1_max_save = -1000
                ' i_alfa1_max_save starts far below 1, so the five-position gap never blocks the
                ' first sticking test. The inner-ring count restarts at 0.
                subregions2(ireg).i_loop_nodes = 0

                SymetricalLoopStarted = False

                ' A non-zero column 1 names an earlier loop with the same angle pattern. This loop
                ' then reuses that loop's sticking decision and limit, and is rotated to line up
                ' with it instead of calling find_start_node.
                If SymetricalLoops(ireg, 1) > 0 Then 'This loop has been reproduced.
                    Dim firstLoop As Integer = SymetricalLoops(ireg, 1)
                    Dim FirstpointLoopA As Integer = SymetricalLoops(ireg, 2)
                    Dim FirstpointLoopB As Integer = SymetricalLoops(ireg, 3)
                    Dim FirstpointDirect As Integer = SymetricalLoops(ireg, 4)

                    can_perform_sticking = AllFoundNodges(firstLoop)
                    sticking_limit = AllFoundAngles(firstLoop)

                    Dim IndexA As Integer = 0
                    Dim IndexB As Integer = 0
                    Dim nbnFirst As Integer = subregions2(firstLoop).i_bound_nodes
                    Dim nbnThis As Integer = subregions2(ireg).i_bound_nodes

                    If nbnFirst = nbnThis Then
                        For ipoint = 1 To nbnFirst
                            If FirstpointLoopA = AllBN(firstLoop).bound_nodes(ipoint) Then IndexA = ipoint
                            If FirstpointLoopB = subregions2(ireg).bound_nodes(ipoint) Then IndexB = ipoint
                        Next
                        If IndexA > 0 And IndexB > 0 Then
                            Dim NewBoundNodes(UBound(subregions2(ireg).bound_nodes)) As Integer
                            If FirstpointDirect = 1 Then
                                If IndexA <> IndexB Then
                                    For ipoint = 1 To nbnThis
                                        NewBoundNodes(IndexA) = subregions2(ireg).bound_nodes(IndexB)
                                        IndexA += 1
                                        If IndexA > nbnThis Then IndexA = 1
                                        IndexB += 1
                                        If IndexB > nbnThis Then IndexB = 1
                                    Next
                                End If
                            ElseIf FirstpointDirect = -1 Then
                                If IndexA <> IndexB Then
                                    For ipoint = 1 To nbnThis
                                        NewBoundNodes(IndexA) = subregions2(ireg).bound_nodes(IndexB)
                                        IndexA += 1
                                        If IndexA > nbnThis Then IndexA = 1
                                        IndexB += 1
                                        If IndexB > nbnThis Then IndexB = 1
                                    Next
                                End If
                            End If
                            For ipoint = 1 To nbnThis
                                subregions2(ireg).bound_nodes(ipoint) = NewBoundNodes(ipoint)
                            Next
                            SymetricalLoopStarted = True
                        End If
                    End If
                End If

                ' Without a usable start node, the inner ring is just a copy of the boundary and
                ' generation_performed stays False. The counts saved here equal the current ones,
                ' so jump_out_of_loop triangle meshes the loop with nothing to undo.
                If Not SymetricalLoopStarted AndAlso Not find_start_node(ireg, nodes, subregions2, can_perform_sticking, sticking_limit) Then
                    subregions2(ireg).i_loop_nodes = subregions2(ireg).i_bound_nodes
                    For i = 1 To subregions2(ireg).i_loop_nodes
                        subregions2(ireg).loop_nodes(i) = subregions2(ireg).bound_nodes(i)
                    Next i
                    generation_performed(ireg) = False
                    elements_saved = num_elements
                    nodes_saved = num_nodes
                Else
                    ' Records this loop's start-rotated order, sticking flag and limit, so a later
                    ' matching loop can copy them.
                    AllBN(ireg).bound_nodes = CType(subregions2(ireg).bound_nodes.Clone, Integer())
                    AllFoundNodges(ireg) = can_perform_sticking
                    AllFoundAngles(ireg) = sticking_limit
                    elements_saved = num_elements
                    nodes_saved = num_nodes
                    i_bound_nodes = subregions2(ireg).i_bound_nodes
                    ' After find_start_node, position 1 holds the chosen start node. n_end and
                    ' n_end_prev are used when the walk closes the ring.
                    n_first = subregions2(ireg).bound_nodes(1)
                    n_second = subregions2(ireg).bound_nodes(2)
                    n_third = subregions2(ireg).bound_nodes(3)
                    n_end = subregions2(ireg).bound_nodes(i_bound_nodes)
                    n_end_prev = subregions2(ireg).bound_nodes(i_bound_nodes - 1)
                    ReDim Alfa(i_bound_nodes + 1)

                    'Polygon of the loop, used to keep the new nodes inside the region
                    SubRegionArea.Initialize()
                    SubRegionArea.TotalPoints = i_bound_nodes
                    ReDim SubRegionArea.Points(i_bound_nodes)
                    For ipoint = 1 To i_bound_nodes
                        SubRegionArea.Points(ipoint).X = nodes(subregions2(ireg).bound_nodes(ipoint)).x
                        SubRegionArea.Points(ipoint).Y = nodes(subregions2(ireg).bound_nodes(ipoint)).y
                        ' The bounding box starts at the first point and is widened point by
                        ' point.
                        If ipoint = 1 Then
                            SubRegionArea.Limits.MaxX = SubRegionArea.Points(ipoint).X
                            SubRegionArea.Limits.MaxY = SubRegionArea.Points(ipoint).Y
                            SubRegionArea.Limits.MinX = SubRegionArea.Points(ipoint).X
                            SubRegionArea.Limits.MinY = SubRegionArea.Points(ipoint).Y
                        Else
                            If SubRegionArea.Limits.MaxX < SubRegionArea.Points(ipoint).X Then SubRegionArea.Limits.MaxX = SubRegionArea.Points(ipoint).X
                            If SubRegionArea.Limits.MaxY < SubRegionArea.Points(ipoint).Y Then SubRegionArea.Limits.MaxY = SubRegionArea.Points(ipoint).Y
                            If SubRegionArea.Limits.MinX > SubRegionArea.Points(ipoint).X Then SubRegionArea.Limits.MinX = SubRegionArea.Points(ipoint).X
                            If SubRegionArea.Limits.MinY > SubRegionArea.Points(ipoint).Y Then SubRegionArea.Limits.MinY = SubRegionArea.Points(ipoint).Y
                        End If
                    Next

                    ' i is raised at the top of each pass, so the body sees 1..i_bound_nodes+1;
                    ' the last value matches no branch and ends the walk. Branches that consume
                    ' extra boundary nodes raise i themselves before Continue Do.
                    i = 0
                    Do While i <= i_bound_nodes
                        i = i + 1
                        If i = 1 Then
                            Alfa1 = d_angle(nodes(n_first).x, nodes(n_first).y, nodes(n_second).x, nodes(n_second).y, nodes(n_end).x, nodes(n_end).y)
                            Alfa(i) = Alfa1
                            ' The start corner must lie between 110 and 240 degrees, the range
                            ' find_start_node already demanded of it. Otherwise the whole run
                            ' stops with QG_INTERNAL_ERROR_1.
                            If Alfa1 < ANGLE_110 Or Alfa1 >= ANGLE_240 Then
                                MeshingSucceeded = False
                                ret_code = Return_Code.QG_INTERNAL_ERROR_1
                                GoTo clean_up
                            End If
                            ' The first inner node lies on the start corner's bisector, scaled
                            ' from n_first by coef: with coef 0.8 it sits at 80 percent of the
                            ' bisector distance. Its index, nodes_saved + 1, is used again to
                            ' close the ring at the end.
                            bisectin(nodes(n_first).x, nodes(n_first).y, nodes(n_second).x, nodes(n_second).y, nodes(n_end).x, nodes(n_end).y, Alfa1, coef_bisect, xn, yn)
                            num_nodes = num_nodes + 1
                            ' num_nodes is raised before the coordinates are set. reallocate_nodes
                            ' grows the arrays once the count passes the allocation, and a failure
                            ' stops the run.
                            If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                Dim txt As String = "Out of memory in loop_elm() for nodes()\n"
                                messegef(txt)
                                MeshingSucceeded = False
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                GoTo clean_up
                            End If
                            nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                            StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                            nodes(num_nodes).x = nodes(n_first).x + coef * (xn - nodes(n_first).x)
                            nodes(num_nodes).y = nodes(n_first).y + coef * (yn - nodes(n_first).y)
                            ' A node outside the polygon jumps with generation_performed still
                            ' False, so jump_out_of_loop rolls the loop back and triangle meshes
                            ' it. The same applies to every PointInSide check below.
                            If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                            subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                            subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                        Else
                            If i > 1 And i < i_bound_nodes Then
                                n_this = subregions2(ireg).bound_nodes(i)
                                n_next = subregions2(ireg).bound_nodes(i + 1)
                                n_prev = subregions2(ireg).bound_nodes(i - 1)
                                ' Coincident neighbours mean the boundary runs to this node and
                                ' back, so the angle is set to TWO_PI instead of calling d_angle.
                                If nodes(n_next).x = nodes(n_prev).x And nodes(n_next).y = nodes(n_prev).y Then
                                    Alfa1 = TWO_PI
                                Else
                                    Alfa1 = d_angle(nodes(n_this).x, nodes(n_this).y, nodes(n_next).x, nodes(n_next).y, nodes(n_prev).x, nodes(n_prev).y)
                                End If
                                Alfa(i) = Alfa1

                                ' At a sharp corner no node of its own is made. One quad is formed
                                ' from the corner, its two neighbours and the latest inner node,
                                ' and the next boundary node is consumed.
                                If Alfa1 < ANGLE_110 Then
                                    If i <= 1 OrElse Alfa(i - 1) <> TWO_PI Then
                                        ' Sticking is considered only away from the ends of the
                                        ' list (positions 4 to i_bound_nodes-3) and below
                                        ' sticking_limit degrees, e.g. a 60-degree corner with the
                                        ' default 75.
                                        If i > 3 And i < i_bound_nodes - 2 And Alfa1 < sticking_limit * Math.PI / 180 Then
                                            n_nx2 = subregions2(ireg).bound_nodes(i + 2)
                                            n_nx3 = subregions2(ireg).bound_nodes(i + 3)
                                            ' Alfa2 is the angle at the node two ahead, and Alfa3
                                            ' is the angle at the next node seen from this one,
                                            ' i.e. after this corner is cut off.
                                            Alfa2 = d_angle(nodes(n_nx2).x, nodes(n_nx2).y, nodes(n_nx3).x, nodes(n_nx3).y, nodes(n_next).x, nodes(n_next).y)
                                            Alfa3 = d_angle(nodes(n_next).x, nodes(n_next).y, nodes(n_nx2).x, nodes(n_nx2).y, nodes(n_this).x, nodes(n_this).y)
                                            ' Sticking is refused if the last one was fewer than 5
                                            ' positions back, find_start_node disallowed it, the
                                            ' corner two back was sharp, the angle two ahead is
                                            ' not between 110 and 190 degrees, or the next node
                                            ' would exceed 240 degrees.
                                            If Not (i - i_alfa1_max_save < 5 Or Not can_perform_sticking Or Alfa(i - 2) < ANGLE_110 Or _
                                                    Alfa2 > ANGLE_190 Or Alfa2 < ANGLE_110 Or Alfa3 > ANGLE_240) Then
                                                'sticking of two consecutive sharp angles
                                                n_prev2 = subregions2(ireg).bound_nodes(i - 2)
                                                ' Two nodes are moved instead of added. The
                                                ' second-latest inner node goes to the bisector of
                                                ' this corner, and the latest goes to the bisector
                                                ' of the wider angle at this node between n_prev2
                                                ' and n_nx2.
                                                bisectin(nodes(n_this).x, nodes(n_this).y, nodes(n_next).x, nodes(n_next).y, nodes(n_prev).x, nodes(n_prev).y, Alfa1, coef_bisect, xn, yn)
                                                Alfa4 = d_angle(nodes(n_this).x, nodes(n_this).y, nodes(n_nx2).x, nodes(n_nx2).y, nodes(n_prev2).x, nodes(n_prev2).y)
                                                bisectin(nodes(n_this).x, nodes(n_this).y, nodes(n_nx2).x, nodes(n_nx2).y, nodes(n_prev2).x, nodes(n_prev2).y, Alfa4, coef_bisect, xo, yo)
                                                nodes(num_nodes).x = xo
                                                nodes(num_nodes).y = yo
                                                nodes(num_nodes - 1).x = xn
                                                nodes(num_nodes - 1).y = yn
                                                If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) OrElse _
                                                   Not SubRegionArea.PointInSide(nodes(num_nodes - 1).x, nodes(num_nodes - 1).y) Then GoTo jump_out_of_loop
                                                ' The inner ring loses one entry: the count steps
                                                ' back one, and that slot now holds num_nodes.
                                                subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes - 1
                                                subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                                ' Two quads cover this corner and the next node:
                                                ' (n_prev, n_this, n_next, num_nodes-1) and (n_next,
                                                ' n_nx2, num_nodes, num_nodes-1).
                                                If Not add_element(num_elements, num_elements_allocated, elements, n_prev, n_this, n_next, num_nodes - 1, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                                    MeshingSucceeded = False
                                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                                    GoTo clean_up
                                                End If
                                                If Not add_element(num_elements, num_elements_allocated, elements, n_next, n_nx2, num_nodes, num_nodes - 1, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                                    MeshingSucceeded = False
                                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                                    GoTo clean_up
                                                End If
                                                ' swap_nodes exchanges num_nodes-1 and num_nodes in
                                                ' element num_elements-2, and rewrites num_nodes-1
                                                ' to num_nodes in this loop's earlier elements.
                                                swap_nodes(num_nodes, num_elements, elements_saved, elements)
                                                i_alfa1_max_save = i
                                                ' The two raises here plus one at the top skip
                                                ' n_next and n_nx2, which the two quads already use.
                                                i = i + 1
                                                i = i + 1
                                                If i = i_bound_nodes Then
                                                    If Not add_element(num_elements, num_elements_allocated, elements, n_end, n_first, nodes_saved + 1, num_nodes, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                                        MeshingSucceeded = False
                                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                                        GoTo clean_up
                                                    End If
                                                End If
                                                Continue Do
                                            End If
                                        End If
                                    End If

                                    ' After a spike, n_prev itself joins the inner ring and a
                                    ' fresh node is appended, whose coordinates are set just
                                    ' below.
                                    If Alfa(i - 1) = TWO_PI Then
                                        subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                        subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = n_prev
                                        num_nodes = num_nodes + 1
                                        If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                            MeshingSucceeded = False
                                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                                            GoTo clean_up
                                        End If
                                        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                        StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                        subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                        subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                    End If
                                    ' xt completes the corner as a parallelogram scaled by
                                    ' 1.5*coef. n_this (0,0), n_next (1,0), n_prev (0,1) and coef
                                    ' 2/3 give (1,1).
                                    xt = nodes(n_this).x + 1.5 * coef * (nodes(n_next).x - nodes(n_this).x) + 1.5 * coef * (nodes(n_prev).x - nodes(n_this).x)
                                    yt = nodes(n_this).y + 1.5 * coef * (nodes(n_next).y - nodes(n_this).y) + 1.5 * coef * (nodes(n_prev).y - nodes(n_this).y)
                                    ' When the corner two positions back was also sharp, the
                                    ' latest node was already placed for that corner, so it moves
                                    ' to the midpoint of its current place and xt.
                                    If i > 2 And Alfa(i - 2) < ANGLE_110 Then
                                        nodes(num_nodes).x = (nodes(num_nodes).x + xt) / 2
                                        nodes(num_nodes).y = (nodes(num_nodes).y + yt) / 2
                                    Else
                                        nodes(num_nodes).x = xt
                                        nodes(num_nodes).y = yt
                                    End If
                                    If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                    If Not add_element(num_elements, num_elements_allocated, elements, n_this, n_next, num_nodes, n_prev, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                        MeshingSucceeded = False
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        GoTo clean_up
                                    End If
                                    n_nx2 = subregions2(ireg).bound_nodes(i + 2)
                                    ' The next node's angle is recomputed with n_this as its new
                                    ' previous neighbour, since the quad has cut this corner off.
                                    Alfa(i + 1) = d_angle(nodes(n_next).x, nodes(n_next).y, nodes(n_nx2).x, nodes(n_nx2).y, nodes(n_this).x, nodes(n_this).y)
                                    ' If the cut makes the next node reflex (240 degrees or more),
                                    ' two extra nodes and one quad are added, unless that node is
                                    ' the last one.
                                    If Alfa(i + 1) >= ANGLE_240 And i + 1 <> i_bound_nodes Then
                                        ' l_mean averages the edges n_this-n_next and
                                        ' n_next-n_nx2, and teta is the direction from n_this to
                                        ' n_next.
                                        Dim l_1 As Double = Hypot(nodes(n_next).y - nodes(n_this).y, nodes(n_next).x - nodes(n_this).x)
                                        teta = Atan2(nodes(n_next).y - nodes(n_this).y, nodes(n_next).x - nodes(n_this).x)
                                        l_2 = Hypot(nodes(n_nx2).y - nodes(n_next).y, nodes(n_nx2).x - nodes(n_next).x)
                                        l_mean = (l_1 + l_2) / 2
                                        num_nodes = num_nodes + 1
                                        If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                            MeshingSucceeded = False
                                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                                            GoTo clean_up
                                        End If
                                        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                        StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                        ' The first extra node is offset from the latest inner
                                        ' node, and the second from n_next, by the same vector:
                                        ' coef 1, l_mean 2 and teta 0 shift both by (2, 0).
                                        nodes(num_nodes).x = nodes(num_nodes - 1).x + coef * l_mean * Math.Cos(teta)
                                        nodes(num_nodes).y = nodes(num_nodes - 1).y + coef * l_mean * Math.Sin(teta)
                                        If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                        subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                        subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                        num_nodes = num_nodes + 1
                                        If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                            MeshingSucceeded = False
                                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                                            GoTo clean_up
                                        End If
                                        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                        StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                        nodes(num_nodes).x = nodes(n_next).x + coef * l_mean * Math.Cos(teta)
                                        nodes(num_nodes).y = nodes(n_next).y + coef * l_mean * Math.Sin(teta)
                                        If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                        subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                        subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                        ' The quad (n_next, second extra, first extra, corner
                                        ' node) fills the gap beside the new reflex corner.
                                        add_element(num_elements, num_elements_allocated, elements, n_next, num_nodes, num_nodes - 1, num_nodes - 2, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm")
                                    End If
                                    ' Skips n_next, which is now covered. A near-zero stored angle
                                    ' is turned into TWO_PI, which the spike tests read.
                                    i = i + 1
                                    If Math.Abs(Alfa(i)) < 0.000000000001 Then Alfa(i) = TWO_PI
                                    If i = i_bound_nodes Then
                                        If Not add_element(num_elements, num_elements_allocated, elements, n_end, n_first, nodes_saved + 1, num_nodes, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                            MeshingSucceeded = False
                                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                                            GoTo clean_up
                                        End If
                                    End If
                                    Continue Do

                                ElseIf Alfa1 >= ANGLE_240 Then
                                    ' 300 degrees. Corners between 240 and 300 get three new nodes
                                    ' and two quads; wider ones get two new nodes and one quad,
                                    ' and n_this itself joins the inner ring.
                                    alfa1_max = 5.0# * Math.PI / 3.0#
                                    If Alfa1 <= alfa1_max Then
                                        bisectin(nodes(n_this).x, nodes(n_this).y, nodes(n_next).x, nodes(n_next).y, nodes(n_prev).x, nodes(n_prev).y, Alfa1, coef_bisect, xa, ya)
                                    End If
                                    ' For a spike, x1 and x3 lie on either side, perpendicular to
                                    ' the edge from n_prev. Otherwise trisectin with mode 2 places
                                    ' them at 73 and 27 percent of the angle. Both are scaled
                                    ' again below by 1.25*coar.
                                    If nodes(n_next).x = nodes(n_prev).x And nodes(n_next).y = nodes(n_prev).y Then
                                        teta_f = Atan2(nodes(n_this).y - nodes(n_prev).y, nodes(n_this).x - nodes(n_prev).x)
                                        l_f = Hypot(nodes(n_this).y - nodes(n_prev).y, nodes(n_this).x - nodes(n_prev).x)
                                        x1 = nodes(n_this).x + 1.25 * coef * l_f * Math.Cos(teta_f + Math.PI / 2)
                                        y1 = nodes(n_this).y + 1.25 * coef * l_f * Math.Sin(teta_f + Math.PI / 2)
                                        x3 = nodes(n_this).x + 1.25 * coef * l_f * Math.Cos(teta_f - Math.PI / 2)
                                        y3 = nodes(n_this).y + 1.25 * coef * l_f * Math.Sin(teta_f - Math.PI / 2)
                                    Else
                                        trisectin(2, nodes(n_this).x, nodes(n_this).y, nodes(n_next).x, nodes(n_next).y, nodes(n_prev).x, nodes(n_prev).y, Alfa1, x1, y1, x3, y3)
                                    End If
                                    num_nodes = num_nodes + 1
                                    If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                        MeshingSucceeded = False
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        GoTo clean_up
                                    End If
                                    nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                    StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                    ' Past 300 degrees a fixed 0.8 replaces coef for the side
                                    ' nodes.
                                    If Alfa1 <= alfa1_max Then
                                        coar = coef
                                    Else
                                        coar = 0.8
                                    End If
                                    nodes(num_nodes).x = nodes(n_this).x + 1.25 * coar * (x1 - nodes(n_this).x)
                                    nodes(num_nodes).y = nodes(n_this).y + 1.25 * coar * (y1 - nodes(n_this).y)
                                    If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                    subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                    subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                    If Not add_element(num_elements, num_elements_allocated, elements, n_prev, n_this, num_nodes, num_nodes - 1, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                        MeshingSucceeded = False
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        GoTo clean_up
                                    End If
                                    If Alfa1 <= alfa1_max Then
                                        num_nodes = num_nodes + 1
                                        If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                            MeshingSucceeded = False
                                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                                            GoTo clean_up
                                        End If
                                        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                        StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                        ' The middle node lies on the bisector at 1.65*coef of the
                                        ' mean edge length, further out than the side nodes at
                                        ' 1.25.
                                        nodes(num_nodes).x = nodes(n_this).x + 1.65 * coef * (xa - nodes(n_this).x)
                                        nodes(num_nodes).y = nodes(n_this).y + 1.65 * coef * (ya - nodes(n_this).y)
                                        If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                    End If
                                    subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                    ' The inner ring gets the middle node, or n_this itself when
                                    ' the corner exceeds 300 degrees.
                                    If Alfa1 <= alfa1_max Then
                                        subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                    Else
                                        subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = n_this
                                    End If
                                    num_nodes = num_nodes + 1
                                    If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                        MeshingSucceeded = False
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        GoTo clean_up
                                    End If
                                    nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                    StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                    nodes(num_nodes).x = nodes(n_this).x + 1.25 * coar * (x3 - nodes(n_this).x)
                                    nodes(num_nodes).y = nodes(n_this).y + 1.25 * coar * (y3 - nodes(n_this).y)
                                    If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                    subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                    subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                    If Alfa1 <= alfa1_max Then
                                        ' The corner quad (n_this, third node, middle node, first
                                        ' node) fills the reflex corner between the side nodes.
                                        If Not add_element(num_elements, num_elements_allocated, elements, n_this, num_nodes, num_nodes - 1, num_nodes - 2, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                            MeshingSucceeded = False
                                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                                            GoTo clean_up
                                        End If
                                    End If

                                Else
                                    ' An ordinary corner (110 to 240 degrees) gets one bisector
                                    ' node scaled by coef and a quad linking it to the previous
                                    ' inner node.
                                    bisectin(nodes(n_this).x, nodes(n_this).y, nodes(n_next).x, nodes(n_next).y, nodes(n_prev).x, nodes(n_prev).y, Alfa1, coef_bisect, xn, yn)
                                    num_nodes = num_nodes + 1
                                    If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                        MeshingSucceeded = False
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        GoTo clean_up
                                    End If
                                    nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                    StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                    subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                    subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                    nodes(num_nodes).x = nodes(n_this).x + coef * (xn - nodes(n_this).x)
                                    nodes(num_nodes).y = nodes(n_this).y + coef * (yn - nodes(n_this).y)
                                    If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                    If Not add_element(num_elements, num_elements_allocated, elements, n_prev, n_this, num_nodes, num_nodes - 1, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                        MeshingSucceeded = False
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        GoTo clean_up
                                    End If
                                End If
                            End If

                            ' Closing step at the last boundary node. Its angle must also lie
                            ' between 110 and 240 degrees, otherwise the run stops with
                            ' MESHING_UNSUCCESSFUL. It adds one bisector node and two quads; the
                            ' second joins n_end and n_first to the first inner node, nodes_saved
                            ' + 1, so the ring closes.
                            If i = i_bound_nodes Then
                                Alfa1 = d_angle(nodes(n_end).x, nodes(n_end).y, nodes(n_first).x, nodes(n_first).y, nodes(n_end_prev).x, nodes(n_end_prev).y)
                                Alfa(i) = Alfa1
                                If Alfa1 < ANGLE_110 Or Alfa1 >= ANGLE_240 Then
                                    MeshingSucceeded = False
                                    ret_code = Return_Code.MESHING_UNSUCCESSFUL
                                    GoTo clean_up
                                End If
                                num_nodes = num_nodes + 1
                                If num_nodes > num_nodes_allocated AndAlso Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                    MeshingSucceeded = False
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                    GoTo clean_up
                                End If
                                nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                StrCpy(nodes(num_nodes).name, subregions(subregions2(ireg).ireg).name)
                                subregions2(ireg).i_loop_nodes = subregions2(ireg).i_loop_nodes + 1
                                subregions2(ireg).loop_nodes(subregions2(ireg).i_loop_nodes) = num_nodes
                                bisectin(nodes(n_end).x, nodes(n_end).y, nodes(n_first).x, nodes(n_first).y, nodes(n_end_prev).x, nodes(n_end_prev).y, Alfa1, coef_bisect, xn, yn)
                                nodes(num_nodes).x = nodes(n_end).x + coef * (xn - nodes(n_end).x)
                                nodes(num_nodes).y = nodes(n_end).y + coef * (yn - nodes(n_end).y)
                                If Not SubRegionArea.PointInSide(nodes(num_nodes).x, nodes(num_nodes).y) Then GoTo jump_out_of_loop
                                If Not add_element(num_elements, num_elements_allocated, elements, n_end_prev, n_end, num_nodes, num_nodes - 1, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                    MeshingSucceeded = False
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                    GoTo clean_up
                                End If
                                If Not add_element(num_elements, num_elements_allocated, elements, n_end, n_first, nodes_saved + 1, num_nodes, subregions(subregions2(ireg).ireg).name, subregions2(ireg).ireg, "loop_elm") Then
                                    MeshingSucceeded = False
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                    GoTo clean_up
                                End If
                            End If
                        End If
                    Loop

                    If UBound(Alfa) > 0 Then ReDim Alfa(0)
                    ' Marks a completed walk, with loop_nodes now holding the inner ring.
                    generation_performed(ireg) = True
                End If
            End If

jump_out_of_loop:
            ' Loops that were neither closed earlier nor finished by a walk land here. The counts
            ' go back to the values saved before the walk, so its nodes and elements are dropped
            ' and their slots are overwritten by later adds; then the loop is triangle meshed with
            ' MaxMeshSize.
            If Not RegionMeshed AndAlso Not generation_performed(ireg) Then
                'Boundary layer could not be generated, mesh the loop with triangles instead
                num_elements = elements_saved
                num_nodes = nodes_saved
                TriMeshOneRegion(dense_or_sparse, coef, num_nodes, num_nodes_allocated, nodes, ireg, num_subregions, subregions, subregions1, num_subregions2, subregions2, num_elements, num_elements_allocated, elements, generation_performed, ret_code, MaxMeshSize)
                generation_performed(ireg) = True
                ' MeshingDisplayFormShowing is cleared before and after the refresh. The subReg
                ' shown is the snapshot taken before this loop was handled.
                MeshingDisplayFormShowing = False
                DisplayInformationByForm(num_nodes, num_elements, num_subregions2, nodes, elements, _
                                                 "Boundary Loop", subReg, False, False, False, False, False)
                MeshingDisplayFormShowing = False
            End If

            ' The display snapshot is refreshed after each loop, so the next fallback shows
            ' current lists.
            loopN = num_subregions2
            ReDim subReg(num_subregions2)
            For iloop = 1 To num_subregions2
                With subReg(iloop)
                    .i_loop_nodes = subregions2(iloop).i_bound_nodes
                    .ireg = subregions2(iloop).ireg
                    .loop_nodes = CType(subregions2(iloop).bound_nodes.Clone, Integer())
                End With
            Next

        Next ireg

' Reached after the last loop or directly from a failure; both paths shrink the work arrays before
' returning MeshingSucceeded.
clean_up:
        'just to clean it, otherwise crash
        If UBound(ar_nod) > 0 Then ReDim ar_nod(0)
        If UBound(Alfa) > 0 Then ReDim Alfa(0)
        Return MeshingSucceeded

    End Function 'loop_elm

    '------------------------------------------------------------------------------
    Public Sub bisectin(ByRef Xa As Double, _
    ByRef Ya As Double, _
    ByRef xb As Double, _
    ByRef yb As Double, _
    ByRef Xc As Double, _
    ByRef Yc As Double, _
    ByRef alfa As Double, _
    ByRef coef_1 As Double, _
    ByRef x As Double, _
    ByRef y As Double)
        'This function define the placement of the new node, that will create two lines directed
        'similarly in order to obtain regular distribution of the new node in the structured
        'quadrilateral mesh.
        Dim teta, l2, l3 As Double
        ' teta is the direction from a to b. The new point lies from a at angle teta + alfa/2, at
        ' the mean of the lengths |ab| and |ac| times coef_1. For example, a (0,0), b (1,0), c at
        ' distance 2, alfa = PI/2 and coef_1 = 1 give distance 1.5 at 45 degrees, about (1.06,
        ' 1.06).
        teta = Atan2(yb - Ya, xb - Xa)
        l2 = sqrt(pow(xb - Xa, 2) + pow(yb - Ya, 2))
        l3 = sqrt(pow(Xc - Xa, 2) + pow(Yc - Ya, 2))
        x = (l2 + l3) / 2.0# * Math.Cos(teta + alfa / 2.0#) * coef_1 + Xa
        y = (l2 + l3) / 2.0# * Math.Sin(teta + alfa / 2.0#) * coef_1 + Ya

    End Sub

    Public Sub trisectin(ByRef iparm As Integer, ByRef Xa As Double, _
    ByRef Ya As Double, _
    ByRef xb As Double, _
    ByRef yb As Double, _
    ByRef Xc As Double, _
    ByRef Yc As Double, _
    ByRef alfa As Double, _
    ByRef x1 As Double, _
    ByRef y1 As Double, _
    ByRef x3 As Double, _
    ByRef y3 As Double)
        'This function defines the placement of two new nodes dividing the angle,
        'in order to obtain regular distribution of the new nodes in the structured
        'quadrilateral mesh.

        Dim teta, l2, l3 As Double
        ' Both points sit at the mean edge length from a, with no scale factor, at fractions of
        ' alfa measured from the direction a to b: 2/3 and 1/3 for iparm 0, 4/5 and 1/5 for 1, and
        ' 0.73 and 0.27 for 2. Any other iparm leaves the outputs as passed in. An alfa of 270
        ' degrees with iparm 2 gives about 197 and 73 degrees past teta.
        teta = Atan2(yb - Ya, xb - Xa)
        l2 = sqrt(pow(xb - Xa, 2) + pow(yb - Ya, 2))
        l3 = sqrt(pow(Xc - Xa, 2) + pow(Yc - Ya, 2))
        If iparm = 0 Then
            x1 = (l2 + l3) / 2.0# * Math.Cos(teta + 2 * alfa / 3.0#) + Xa
            y1 = (l2 + l3) / 2.0# * Math.Sin(teta + 2 * alfa / 3.0#) + Ya
            x3 = (l2 + l3) / 2.0# * Math.Cos(teta + 1 * alfa / 3.0#) + Xa
            y3 = (l2 + l3) / 2.0# * Math.Sin(teta + 1 * alfa / 3.0#) + Ya
        End If

        If iparm = 1 Then
            x1 = (l2 + l3) / 2.0# * Math.Cos(teta + 4 * alfa / 5.0#) + Xa
            y1 = (l2 + l3) / 2.0# * Math.Sin(teta + 4 * alfa / 5.0#) + Ya
            x3 = (l2 + l3) / 2.0# * Math.Cos(teta + 1 * alfa / 5.0#) + Xa
            y3 = (l2 + l3) / 2.0# * Math.Sin(teta + 1 * alfa / 5.0#) + Ya
        End If

        If iparm = 2 Then
            x1 = (l2 + l3) / 2.0# * Math.Cos(teta + 0.73 * alfa) + Xa
            y1 = (l2 + l3) / 2.0# * Math.Sin(teta + 0.73 * alfa) + Ya
            x3 = (l2 + l3) / 2.0# * Math.Cos(teta + 0.27 * alfa) + Xa
            y3 = (l2 + l3) / 2.0# * Math.Sin(teta + 0.27 * alfa) + Ya
        End If

    End Sub


    ''' <summary>
    ''' Chooses where the boundary walk of loop ireg starts, and rotates bound_nodes so that node is
    ''' at position 1. Position j qualifies when the angles at j and j-1 lie in [110, 240) degrees
    ''' and the angle at j+1 is at least 110. The first qualifying j whose j-2 and j+2 angles allow
    ''' sticking (one at least sticking_limit degrees, the other at least 110) is taken with
    ''' can_perform_sticking True. If none allows it, the last qualifying j is taken with it False.
    ''' With no qualifying j it prints two warnings, leaves the loop unchanged and returns False.
    ''' </summary>
    Public Function find_start_node(ByRef ireg As Integer, ByRef nodes As Type_Node(), ByRef subregions2 As Type_Subregion2(), ByRef can_perform_sticking As Boolean, ByRef sticking_limit As Double) As Boolean
        'This function finds a good point in the loop to start meshing.
        Dim i_bound_nodes As Integer = subregions2(ireg).i_bound_nodes
        Dim j_angle, j_point, j_start As Integer
        Dim jStartI, jEndI As Integer
        Dim ja() As Double
        Dim i_loop_nodes(), j_loop_nodes_i, j_loop_nodes_i_ia, j_loop_nodes_s As Integer
        ReDim ja(i_bound_nodes + 1)
        ReDim i_loop_nodes(i_bound_nodes + 1)

        Dim VIP_ANGLE As Double
        Dim alpha_m, FOUR_THIRD_PI As Double

        ' ja(j) is the d_angle at node j between its next and previous nodes, wrapping at both
        ' ends, the same as CalculateInternalAngelsForSubregion computes.
        For j_bound_nodes = 1 To i_bound_nodes

            If j_bound_nodes = 1 Then

                j_loop_nodes_i = subregions2(ireg).bound_nodes(1)

                j_loop_nodes_s = subregions2(ireg).bound_nodes(2)

                j_loop_nodes_i_ia = subregions2(ireg).bound_nodes(i_bound_nodes)

            End If

            If j_bound_nodes > 1 And j_bound_nodes < i_bound_nodes Then

                j_loop_nodes_i = subregions2(ireg).bound_nodes(j_bound_nodes)
                j_loop_nodes_s = subregions2(ireg).bound_nodes(j_bound_nodes + 1)
                j_loop_nodes_i_ia = subregions2(ireg).bound_nodes(j_bound_nodes - 1)
            End If
            If j_bound_nodes = i_bound_nodes Then
                j_loop_nodes_i = subregions2(ireg).bound_nodes(i_bound_nodes)
                j_loop_nodes_s = subregions2(ireg).bound_nodes(1)
                j_loop_nodes_i_ia = subregions2(ireg).bound_nodes(i_bound_nodes - 1)
            End If
            ja(j_bound_nodes) = d_angle(nodes(j_loop_nodes_i).x, nodes(j_loop_nodes_i).y, _
                    nodes(j_loop_nodes_s).x, nodes(j_loop_nodes_s).y, _
                    nodes(j_loop_nodes_i_ia).x, nodes(j_loop_nodes_i_ia).y)
        Next j_bound_nodes

        j_start = 0

        ' VIP_ANGLE converts sticking_limit from degrees, and FOUR_THIRD_PI is 240 degrees.
        VIP_ANGLE = sticking_limit * Math.PI / 180
        alpha_m = 110.0# * Math.PI / 180.0#
        FOUR_THIRD_PI = 4.0# * Math.PI / 3.0#

        ' For candidate j, jStartI is j-1, jEndI j-2, j_point j+1 and j_angle j+2, all wrapped.
        ' The first two and last two positions are set by hand for the wrap: j = 2 gives jEndI =
        ' i_bound_nodes.
        For j_bound_nodes = 1 To i_bound_nodes

            If j_bound_nodes = 1 Then

                jStartI = i_bound_nodes
                jEndI = i_bound_nodes - 1
                j_point = 2
                j_angle = 3

            End If

            If j_bound_nodes = 2 Then

                jStartI = 1
                jEndI = i_bound_nodes
                j_point = 3
                j_angle = 4

            End If

            If j_bound_nodes = i_bound_nodes - 1 Then
                jStartI = i_bound_nodes - 2
                jEndI = i_bound_nodes - 3
                j_point = i_bound_nodes
                j_angle = 1

            End If

            If j_bound_nodes = i_bound_nodes Then

                jStartI = i_bound_nodes - 1
                jEndI = i_bound_nodes - 2
                j_point = 1
                j_angle = 2
            End If

            If j_bound_nodes > 2 And j_bound_nodes < i_bound_nodes - 1 Then

                jStartI = j_bound_nodes - 1
                jEndI = j_bound_nodes - 2
                j_point = j_bound_nodes + 1
                j_angle = j_bound_nodes + 2

            End If

            If ja(j_bound_nodes) >= alpha_m And ja(j_bound_nodes) < FOUR_THIRD_PI _
                    And ja(jStartI) >= alpha_m And ja(jStartI) < FOUR_THIRD_PI _
                    And ja(j_point) >= alpha_m Then
                j_start = j_bound_nodes
                ' In VB, And binds tighter than Or, so this reads (a And b) Or (c And d).
                If ja(jEndI) >= VIP_ANGLE And ja(j_angle) >= alpha_m Or _
                   ja(jEndI) >= alpha_m And ja(j_angle) >= VIP_ANGLE Then

                    can_perform_sticking = True
                    Exit For
                Else

                    can_perform_sticking = False

                End If
            End If

        Next j_bound_nodes


        If j_start = 0 Then
            Dim txt As String = "Warning! no appropriate nodes found in loop_elm()\n to generate a boundary layer of elements !\n"
            messegef(txt)
            txt = "Make sure that each entity has at least 4 steps \nto be generated on it. Try to turn off INTERIOR_SPARSE option\nif it is activated.\n"
            messegef(txt)

            ReDim ja(0)

            ReDim i_loop_nodes(0)

            find_start_node = False

        Else

            ' Rotation: with 6 nodes and j_start = 4, the new order is positions 4,5,6,1,2,3.
            j_loop_nodes_i = j_start - 1
            For j_bound_nodes = 1 To i_bound_nodes
                j_loop_nodes_i = j_loop_nodes_i + 1
                If j_loop_nodes_i <= i_bound_nodes Then
                    i_loop_nodes(j_bound_nodes) = subregions2(ireg).bound_nodes(j_loop_nodes_i)
                Else
                    j_loop_nodes_i = 0
                    For jcounter = j_bound_nodes To i_bound_nodes
                        j_loop_nodes_i = j_loop_nodes_i + 1
                        i_loop_nodes(jcounter) = subregions2(ireg).bound_nodes(j_loop_nodes_i)
                    Next
                    Exit For
                End If
            Next

            For j_bound_nodes = 1 To i_bound_nodes
                subregions2(ireg).bound_nodes(j_bound_nodes) = i_loop_nodes(j_bound_nodes)

            Next j_bound_nodes

            ReDim i_loop_nodes(0)

            ReDim ja(0)

            find_start_node = True

        End If

    End Function 'find_start_node

    ''' <summary>
    ''' Exchanges node indices num_nodes-1 and num_nodes in element num_elements-2. In elements
    ''' num_elements_save+1 to num_elements-3 it only replaces num_nodes-1 with num_nodes, and the
    ''' two elements after num_elements-2 are not touched. The change_nn flags record which slots
    ''' were just rewritten to num_nodes, so the second pass does not turn them back. With num_nodes
    ''' = 10, corners (a, 9, 10, b) become (a, 10, 9, b).
    ''' </summary>
    Public Sub swap_nodes(ByRef num_nodes As Integer, ByRef num_elements As Integer, ByRef num_elements_save As Integer, ByRef elements As Type_Element())
        Dim change_nn(5) As Boolean

        For i = 1 To 4
            change_nn(i) = False
        Next i

        'are nn - 1 replaced with nn ?
        Dim imod As Integer = num_elements - 2
        If elements(imod).node1 = num_nodes - 1 Then
            elements(imod).node1 = num_nodes
            change_nn(1) = True
        End If

        If elements(imod).node2 = num_nodes - 1 Then
            elements(imod).node2 = num_nodes
            change_nn(2) = True
        End If
        If elements(imod).node3 = num_nodes - 1 Then
            elements(imod).node3 = num_nodes
            change_nn(3) = True
        End If
        If elements(imod).node4 = num_nodes - 1 Then
            elements(imod).node4 = num_nodes
            change_nn(4) = True
        End If

        If elements(imod).node1 = num_nodes And Not change_nn(1) Then elements(imod).node1 = num_nodes - 1
        If elements(imod).node2 = num_nodes And Not change_nn(2) Then elements(imod).node2 = num_nodes - 1
        If elements(imod).node3 = num_nodes And Not change_nn(3) Then elements(imod).node3 = num_nodes - 1
        If elements(imod).node4 = num_nodes And Not change_nn(4) Then elements(imod).node4 = num_nodes - 1

        ' When num_elements_save + 1 exceeds num_elements - 3, this loop does nothing.
        For imod = num_elements_save + 1 To num_elements - 3
            If elements(imod).node1 = num_nodes - 1 Then elements(imod).node1 = num_nodes
            If elements(imod).node2 = num_nodes - 1 Then elements(imod).node2 = num_nodes
            If elements(imod).node3 = num_nodes - 1 Then elements(imod).node3 = num_nodes
            If elements(imod).node4 = num_nodes - 1 Then elements(imod).node4 = num_nodes
        Next imod

    End Sub 'swap_nodes

    ''' <summary>
    ''' Wraps one boundary node array so loop_elm can keep a list per loop; it stores there the
    ''' start-rotated order of each loop that begins a boundary walk.
    ''' </summary>
    Private Structure Bound_nodes
        Public bound_nodes() As Integer
    End Structure

End Module
