Module modLAPLAS2A

    ''' <summary>
    ''' Builds a neighbor list for each node, then makes up to 5 passes moving '$'-named nodes that
    ''' have exactly three neighbors. It returns False only when some node has more than
    ''' max_neighbors distinct neighbors.
    ''' </summary>
    Public Function neigbors_and_stage_1_corrections(
        ByRef max_neighbors As Integer,
        ByRef large_angle_lowest_limit As Double,
        ByRef large_angle_lowest_limit_fn As Double,
        ByRef num_nodes As Integer,
        ByRef nodes() As Type_Node,
        ByRef num_elements As Integer,
        ByRef elements() As Type_Element,
        ByRef number_of_neighbors() As Integer
    ) As Boolean

        Static stage_1_success As Boolean
        Static model_point As Integer ' Index for each model point.
        Static neighbor_count As Integer ' Counter for the number of neighbors of a model point.
        ' Scratch buffer used from 1 to 500. Each element containing the node adds two entries, so
        ' a node in more than 250 elements would index past the buffer.
        Static list_of_neighbors() As Integer = New Integer(500 + 1) {}
        Static move_counter As Integer ' Loop variable for the displacement of a model point.
        Static j As Integer ' Second node of the representative triangle of a model point.
        Static match_counter2 As Integer ' Match counter for the re-shuffling of the neighbors.
        Static match_counter1 As Integer ' Counter for the address of the node.
        Static i As Integer ' First node of the representative triangle of a model point.
        Static m As Integer ' Third node of the representative triangle of a model point.
        Static k As Integer ' Loop variable for the repetition of the corrections.
        Static max_angle_number As Integer ' Code number of the maximum angle in the triangle.
        Static l_new As Integer
        Static q_c1 As Double
        Static corr1 As Double
        Static hypotenusa_new As Double ' New value of the legs of the largest side in the representative triangle.
        Static hypotenusa As Double
        Static angle6 As Double ' Angle opposite to the third evaluated edge of a repesentative triangle in an element.
        Static angle7 As Double
        Static angle4 As Double ' Angle opposite to the first evaluated edge of a repesentative triangle in an element.
        Static angle5 As Double ' Angle opposite to the second evaluated edge of a repesentative triangle in an element.
        Static angle_yc As Double ' The angle made by the x axis and the side from the evaluated node to the m node.
        Static frac_start As Double
        Static p_c1 As Double
        Static max_angle As Double ' Largest angle of a representative triangle.
        Static p_d1 As Double
        Static frac As Double
        Dim c As Double
        Dim d As Double
        Dim message As String

        stage_1_success = True

        ' Flat store with a fixed stride of max_neighbors per node. Node p uses slots
        ' (p-1)*max_neighbors+1 to p*max_neighbors, zero-padded. For example, with 40 slots, node
        ' 3 uses 81 to 120.
        Dim list_of_neighbors_new(num_nodes * max_neighbors + 1) As Integer
        l_new = 0

        For model_point = 1 To num_nodes

            neighbor_count = 0
            For match_counter1 = 1 To 500
                list_of_neighbors(match_counter1) = 0
            Next

            ' Corners run cyclically node1-node2-node3-node4. Only the two edge-adjacent corners
            ' are added; the diagonal corner is never counted. Only the first matching corner of
            ' an element is used.
            For match_counter1 = 1 To num_elements
                If (elements(match_counter1).node1 = model_point) Then
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node2
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node4
                ElseIf (elements(match_counter1).node2 = model_point) Then
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node3
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node1
                ElseIf (elements(match_counter1).node3 = model_point) Then
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node4
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node2
                ElseIf (elements(match_counter1).node4 = model_point) Then
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node1
                    neighbor_count = neighbor_count + 1
                    list_of_neighbors(neighbor_count) = elements(match_counter1).node3
                End If
            Next

            ' A neighbor reached through an edge shared by two elements appears twice. Later
            ' copies are zeroed, and this relies on node numbers being at least 1, since 0 marks
            ' an empty slot.
            For match_counter1 = 1 To neighbor_count
                For match_counter2 = match_counter1 + 1 To neighbor_count
                    If (list_of_neighbors(match_counter1) = list_of_neighbors(match_counter2)) Then
                        list_of_neighbors(match_counter2) = 0
                    End If
                Next
            Next

            ' Compaction keeps first-seen order, so neighbor 1 comes from the lowest-numbered
            ' element that contains the node.
            match_counter2 = 0
            For match_counter1 = 1 To neighbor_count
                If (list_of_neighbors(match_counter1) = 0) Then Continue For
                match_counter2 = match_counter2 + 1
                list_of_neighbors(match_counter2) = list_of_neighbors(match_counter1)
            Next

            number_of_neighbors(model_point) = match_counter2
            neighbor_count = match_counter2
            ' Counts already stored for earlier nodes remain in number_of_neighbors when this exit
            ' is taken.
            If (match_counter2 > max_neighbors) Then
                stage_1_success = False
                If (UBound(list_of_neighbors_new) > 0) Then ReDim list_of_neighbors_new(0 To 0)
                Return stage_1_success
            End If
            ' Zero padding stops entries left by the previous node from being copied into this
            ' node's slice.
            For match_counter1 = match_counter2 + 1 To max_neighbors
                list_of_neighbors(match_counter1) = 0
            Next
            For match_counter1 = 1 To max_neighbors
                l_new = l_new + 1
                list_of_neighbors_new(l_new) = list_of_neighbors(match_counter1)
            Next
        Next

        ' corr1 is set nonzero whenever a node is a candidate for moving. Passes repeat while that
        ' happens, up to 5 passes in total. A pass with no candidate ends the loop.
        k = 0
        Do

            k = k + 1
            corr1 = 0
            l_new = 0

            ' l_new was reset, so the slices are read back in the same order they were written.
            For model_point = 1 To num_nodes
                For match_counter1 = 1 To max_neighbors
                    l_new = l_new + 1
                    list_of_neighbors(match_counter1) = list_of_neighbors_new(l_new)
                Next

                ' Only nodes in a subregion or entity, named with a leading '$', and having
                ' exactly three distinct neighbors are moved. Those three neighbors become i, j
                ' and m.
                If (((nodes(model_point).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Or (nodes(model_point).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY)) And (Left(nodes(model_point).name, 1) = "$") And (number_of_neighbors(model_point) = 3)) Then
                    '/* i, j, m are establishing an element and are used in the following lines with that purpose. */
                    i = list_of_neighbors(1)
                    j = list_of_neighbors(2)
                    m = list_of_neighbors(3)

                    angle4 = modD_ANGLE.d_angle(
                        nodes(model_point).x, nodes(model_point).y,
                        nodes(i).x, nodes(i).y,
                        nodes(j).x, nodes(j).y
                    )
                    angle7 = modD_ANGLE.d_angle(
                        nodes(model_point).x, nodes(model_point).y,
                        nodes(i).x, nodes(i).y,
                        nodes(m).x, nodes(m).y
                    )
                    ' Swaps j and m so that angle4 is the smaller of the two candidates before the
                    ' three angles are measured.
                    If (angle4 > angle7) Then
                        match_counter2 = j
                        j = m
                        m = match_counter2
                    End If

                    angle4 = modD_ANGLE.d_angle(
                        nodes(model_point).x, nodes(model_point).y,
                        nodes(i).x, nodes(i).y,
                        nodes(j).x, nodes(j).y
                    )
                    angle5 = modD_ANGLE.d_angle(
                        nodes(model_point).x, nodes(model_point).y,
                        nodes(j).x, nodes(j).y,
                        nodes(m).x, nodes(m).y
                    )
                    angle6 = modD_ANGLE.d_angle(
                        nodes(model_point).x, nodes(model_point).y,
                        nodes(m).x, nodes(m).y,
                        nodes(i).x, nodes(i).y
                    )

                    Const EPSILON_360 As Double = 0.01
                    Const dva_puti_pi As Double = 2.0 * Math.PI
                    ' The three angles must sum to 2π within 0.01 rad. If they do not, the
                    ' function returns with stage_1_success still True, and the remaining nodes
                    ' and passes are skipped.
                    If (Math.Abs(angle4 + angle5 + angle6 - dva_puti_pi) > EPSILON_360) Then
                        '/* Note: this check is perhaps unnecessary. */
                        Return stage_1_success
                    Else
                        ' Nothing is moved unless at least one of the three angles reaches the
                        ' limit, which is given in degrees and converted here.
                        If Not ((angle4 < large_angle_lowest_limit * Math.PI / 180.0) And (angle5 < large_angle_lowest_limit * Math.PI / 180.0) And (angle6 < large_angle_lowest_limit * Math.PI / 180.0)) Then
                            corr1 = -1
                            max_angle = angle4
                            max_angle_number = 1
                            If (angle5 > max_angle) Then
                                max_angle = angle5
                                max_angle_number = 2
                            End If
                            If (angle6 > max_angle) Then
                                max_angle = angle6
                                max_angle_number = 3
                            End If
                            ' Both cases are cyclic rotations of (i, j, m). They keep the order
                            ' and bring the largest angle to the (i, j) pair, so p_c1 below
                            ' measures that angle.
                            Select Case max_angle_number
                                Case 2
                                    '/* interchange(i, j); */
                                    match_counter2 = i
                                    i = j
                                    j = m
                                    m = match_counter2
                                Case 3
                                    '/* interchange(i, m); */
                                    match_counter2 = i
                                    i = m
                                    m = j
                                    j = match_counter2
                                Case 1
                                    '/* i is already opposite to largest side. */
                            End Select

                            'direction from the node towards the m node.
                            angle_yc = modD_ANGLE.Atan2(nodes(m).y - nodes(model_point).y, nodes(m).x - nodes(model_point).x)
                            c = nodes(m).y - nodes(model_point).y
                            d = nodes(m).x - nodes(model_point).x
                            hypotenusa = Hypot(c, d)

                            ' The node is moved along the straight line from its current position
                            ' toward node m.
                            frac_start = 0.0
                            hypotenusa_new = hypotenusa
                            move_counter = 0

                            Const NODE_CAN_NOT_BE_MOVED_FURTHER As Integer = 200
                            ' Repeats until the (i, j) angle is at or below the limit, or until
                            ' one of the exits inside the loop is taken.
                            Do
                                move_counter = move_counter + 1 'loop variable
                                If (move_counter > NODE_CAN_NOT_BE_MOVED_FURTHER) Then
                                    'JUST RETURN AND ACCEPT "bad motions"
                                    'At this point just use the closest meshpoint judging that the springs+
                                    'torsion balance definitions inherently contain possibilities for "bad motions"
                                    'degenerated elements and for creating elements from points which have too small a TOLERANCE.
                                    'If possible keep their number small at the expense of possibly using a finer mesh.
                                    If (p_c1 > large_angle_lowest_limit_fn * Math.PI / 180.0) Then
                                        message = "Warning: over 200 iterations in laplas2().\n"
                                        Call modQB.messegef(message)
                                        message = " Distorted elements are possible:  consider step size(s) refinement on nearby entities.\n"
                                        Call modQB.messegef(message)
                                        Exit Do
                                    End If
                                    Exit Do
                                End If
                                ' frac grows by hypotenusa/200 per step. For example, with
                                ' hypotenusa = 10 each step is 0.05, and step 161 gives 8.05 > 8,
                                ' ending the loop. With a nonzero distance the 0.8 cap therefore
                                ' always ends the loop before the 200-step guard. The guard
                                ' matters only when the node already sits on m.
                                frac = move_counter * hypotenusa / NODE_CAN_NOT_BE_MOVED_FURTHER
                                If (frac > 0.8 * hypotenusa) Then
                                    '/* enough adjusting: the self-imposed limit for the laplacian motion has been reached. */
                                    Exit Do
                                End If
                                d = nodes(model_point).x + frac * Math.Cos(angle_yc)
                                c = nodes(model_point).y + frac * Math.Sin(angle_yc)

                                p_c1 = modD_ANGLE.d_angle(
                                    d, c,
                                    nodes(i).x, nodes(i).y,
                                    nodes(j).x, nodes(j).y
                                )

                                q_c1 = modD_ANGLE.d_angle(
                                    nodes(model_point).x + frac * Math.Cos(angle_yc),
                                    nodes(model_point).y + frac * Math.Sin(angle_yc),
                                    nodes(j).x, nodes(j).y,
                                    nodes(m).x, nodes(m).y
                                )
                                ' Stopping here keeps the current frac, so the node is not pushed
                                ' further once the (j, m) angle exceeds the limit.
                                If (q_c1 > large_angle_lowest_limit_fn * Math.PI / 180.0) Then
                                    Exit Do
                                End If
                                p_d1 = modD_ANGLE.d_angle(
                                    nodes(model_point).x + frac * Math.Cos(angle_yc),
                                    nodes(model_point).y + frac * Math.Sin(angle_yc),
                                    nodes(m).x, nodes(m).y,
                                    nodes(i).x, nodes(i).y
                                )
                            Loop Until (p_c1 <= large_angle_lowest_limit_fn * Math.PI / 180.0)

                            ' Every exit applies the last frac computed, including the step that
                            ' passed the 0.8 cap. Nodes processed later in the same pass see this
                            ' new position.
                            nodes(model_point).x = nodes(model_point).x + frac * Math.Cos(angle_yc)
                            nodes(model_point).y = nodes(model_point).y + frac * Math.Sin(angle_yc) ': /* disp_nodes. */
                        End If

                    End If
                End If
            Next

        Loop While (corr1 And (k < 5))

        If (UBound(list_of_neighbors_new) > 0) Then ReDim list_of_neighbors_new(0 To 0)
        Return stage_1_success

    End Function

End Module
