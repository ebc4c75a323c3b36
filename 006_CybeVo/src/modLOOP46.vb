''' <summary>
''' Meshes a closed loop of three to six boundary nodes into four-node elements, where a triangle is
''' stored as a four-node element that repeats its first node. loop_46 measures the angle at each
''' corner with d_angle. It then picks a split from the loop size and from which corners are very
''' sharp, reflex or within a tolerance of π. Six-node splits go to div2, div3, div32, div42,
''' div41_a or div41_b, which append elements through add_element and, when needed, interior nodes
''' placed at averages of loop nodes. In three- and five-node loops, a corner under 3 degrees is
''' removed by MergeN1AndN2, which fuses two nodes and renumbers the node array, the elements and
''' the loop list. The module fields hold div3's loop counter and the node numbers created by the
''' latest div41_a or div41_b call, and each call overwrites them.
''' </summary>
Module modLOOP46

    ''' <summary>
    ''' Loop counter for the averaging loop in div3. It lives at module level, so it still holds 7
    ''' after that loop ends.
    ''' </summary>
    Private pv As Integer
    ''' <summary>
    ''' Number of the node that div41_a creates halfway between positions n6 and n4; each call that
    ''' creates nodes overwrites it.
    ''' </summary>
    Private pw As Integer
    ''' <summary>
    ''' Number of the node that div41_a creates halfway between positions n1 and n3.
    ''' </summary>
    Private pz As Integer
    ''' <summary>
    ''' Number of the node that div41_b creates halfway between positions n1 and n5.
    ''' </summary>
    Private qa As Integer
    ''' <summary>
    ''' Number of the node that div41_b creates halfway between positions n2 and n4.
    ''' </summary>
    Private qb As Integer

    ''' <summary>
    ''' Fuses node nn2 into nn1. Both nodes move to their midpoint, and every reference to nn2 in
    ''' elements 1..num_elements and in ar_nod(1..n46) becomes nn1. nn2 is then dropped from nodes,
    ''' which shrinks num_nodes by one and shifts every later node number down by one, in the
    ''' elements and in ar_nod alike. If either number is 0 or less, only the two displays run.
    ''' </summary>
    Public Function MergeN1AndN2(nn1 As Integer, nn2 As Integer, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements() As Type_Element, ByRef n46 As Integer, ByRef ar_nod() As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code) As Boolean

        ' new_node_number is indexed by old node number, from 0 to num_nodes.
        Dim new_node_number(num_nodes) As Integer
        Dim i As Integer, im As Integer, k As Integer, node_number As Integer
        ' es is a one-entry array that this method never fills; it is only handed to the display
        ' routine.
        Dim es(0) As Type_BoundLoop
        Dim xcurrent As Double, ycurrent As Double

        ' Shows the mesh before the merge. The matching call at the end shows it after compaction,
        ' so the two states can be compared.
        DisplayInformationByForm(num_nodes, num_elements, 0, nodes, elements, "Merge Nodes" & nn1 & "," & nn2, es, False, False, False, False, False)
        If nn1 > 0 AndAlso nn2 > 0 Then
            ' Both nodes move to their midpoint before nn2 is dropped, so the surviving nn1 sits
            ' halfway between them. For example, nodes at (0,0) and (2,4) both end at (1,2).
            xcurrent = (nodes(nn1).x + nodes(nn2).x) / 2
            ycurrent = (nodes(nn1).y + nodes(nn2).y) / 2
            nodes(nn1).x = xcurrent
            nodes(nn1).y = ycurrent
            nodes(nn2).x = xcurrent
            nodes(nn2).y = ycurrent
            'Delete N2 from elements
            For k = 1 To num_elements

                ' Every reference to nn2 must become nn1 before the renumbering below.
                ' new_node_number(nn2) keeps the old number, and after compaction that number belongs to a
                ' different node.
                If elements(k).node1 = nn2 Then elements(k).node1 = nn1
                ' Elements that held both nn1 and nn2 now hold nn1 twice.
                If elements(k).node2 = nn2 Then elements(k).node2 = nn1
                If elements(k).node3 = nn2 Then elements(k).node3 = nn1
                If elements(k).node4 = nn2 Then elements(k).node4 = nn1

            Next
            'Loop nodes
            For i = 1 To n46
                ' The loop list gets the same substitution, so afterwards ar_nod names nn1 at both
                ' positions where nn1 and nn2 stood.
                If ar_nod(i) = nn2 Then ar_nod(i) = nn1

            Next i


            ' Starts as an identity map. new_node_number(0) is never set and stays 0, so a 0 entry maps to
            ' 0.
            For im = 1 To num_nodes
                new_node_number(im) = im
            Next

            ' Compacts the node array by dropping nn2. Writing to nodes(node_number) never
            ' overwrites an unread entry, because node_number never exceeds i. new_node_number maps each
            ' old number to its new one. For example, with 10 nodes and nn2 = 4, old nodes
            ' 5..10 become 4..9.
            node_number = 0
            ' If nn2 is above num_nodes, nothing is skipped and num_nodes ends unchanged.
            For i = 1 To num_nodes
                If i <> nn2 Then
                    node_number = node_number + 1
                    nodes(node_number) = nodes(i).Clone
                    new_node_number(i) = node_number
                End If
            Next
            ' The slot at the old highest index keeps its previous content but now lies beyond the
            ' count.
            num_nodes = node_number

            For k = 1 To num_elements
                ' References that were nn1 or nn2 both map to nn1's new number. For example, with
                ' nn1 = 7 and nn2 = 4, both become 6, because node 7 shifts down past the removed
                ' node 4.
                elements(k).node1 = new_node_number(elements(k).node1)
                elements(k).node2 = new_node_number(elements(k).node2)
                elements(k).node3 = new_node_number(elements(k).node3)
                elements(k).node4 = new_node_number(elements(k).node4)
            Next

            For i = 1 To n46
                ' ar_nod has to be renumbered too, because loop_46 reads nodes through it right
                ' after a merge to build the three-node loop.
                ar_nod(i) = new_node_number(ar_nod(i))
            Next

        End If
        ' Displays the compacted mesh, with num_nodes already reduced.
        DisplayInformationByForm(num_nodes, num_elements, 0, nodes, elements, "Merge Nodes" & nn1 & "," & nn2, es, False, False, False, False, False)

    End Function

    ''' <summary>
    ''' Processing of areas with loop with 3 to 6 nodes
    ''' </summary>
    ''' <param name="num_nodes">[in,out] Number of nodes</param>
    ''' <param name="num_nodes_allocated">[in,out] Number of allocated nodes</param>
    ''' <param name="nodes">[in,out] Array of nodes </param>
    ''' <param name="num_elements">[in,out] Number of already created elements</param>
    ''' <param name="num_elements_allocated">[in,out] Number of elements allocataed in memory</param>
    ''' <param name="elements">[in,out] Array of elements</param>
    ''' <param name="n46">[in] The number of nodes defining the loop</param>
    ''' <param name="ar_nod">[in] Array of node numbers</param>
    ''' <param name="subregion_name">[in] The name of the subregion</param>
    ''' <param name="ireg">[in] Number of the material</param>
    ''' <param name="ret_code">[out] Error number (if any)</param>
    ''' <returns>True on success</returns>
    Public Function loop_46(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer,
                           ByRef num_elements_allocated As Integer, ByRef elements() As Type_Element, ByRef n46 As Integer, ByRef ar_nod() As Integer,
                           ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code) As Boolean

        ' xn1/yn1 is the corner being measured, xn2/yn2 its next neighbour and xn3/yn3 its
        ' previous one, in the order d_angle takes them.
        Dim xn1 As Double, yn1 As Double, xn2 As Double, yn2 As Double,
            xn3 As Double, yn3 As Double

        ' alf(i) holds the corner angle at loop position i, filled for i = 1..n46; entries 0 and 7
        ' are not read.
        Dim alf(7) As Double
        Dim j As Integer, i As Integer, jp As Integer,
            jm As Integer, jp2 As Integer, test As Boolean
        Dim dalf_max As Double
        Dim imax_angle As Integer

        ' Element count on entry. Err_Proc compares against it to catch a branch that reports
        ' success without adding any element.
        Dim num_el_sav As Integer

        Dim allok As Boolean

        Dim i1 As Integer, i2 As Integer, i3 As Integer, i4 As Integer
        Dim big_angle As Boolean, ibig As Integer
        Dim nd1 As Integer, nd2 As Integer, nd3 As Integer, nd4 As Integer

        allok = True
        ret_code = Return_Code.QG_SUCCESS
        num_el_sav = num_elements
        j = -1

        ' Four- and six-node loops share this block. The five- and three-node loops are handled
        ' further down, and any other count is an internal error.
        If n46 = 4 Or n46 = 6 Then
            If n46 = 4 Then
                '
                'FOUR NODES
                '
                big_angle = False
                ibig = 0
                ' jp and jm are the next and previous positions, wrapping so that corner 1's
                ' previous is 4 and corner 4's next is 1.
                For i = 1 To 4
                    xn1 = nodes(ar_nod(i)).x
                    yn1 = nodes(ar_nod(i)).y
                    jp = i + 1
                    jm = i - 1
                    If i = 4 Then jp = 1
                    If i = 1 Then jm = 4
                    xn2 = nodes(ar_nod(jp)).x
                    yn2 = nodes(ar_nod(jp)).y
                    xn3 = nodes(ar_nod(jm)).x
                    yn3 = nodes(ar_nod(jm)).y

                    alf(i) = d_angle(xn1, yn1, xn2, yn2, xn3, yn3)
                    'Angle greater than 150 degrees
                    If alf(i) > 2.6179938779914944 Then
                        big_angle = True
                        ibig = i
                    End If
                Next i

                If Not big_angle Then
                    ' With no corner that blunt, the loop becomes one element in its own node
                    ' order.
                    If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(1), ar_nod(2), ar_nod(3), ar_nod(4), subregion_name, ireg, "loop_46()") Then
                        messegef(" Out of memory (1) in 'loop_46'\n")
                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                        allok = False
                    End If
                Else
                    'Split into two elements starting from the node with the big angle
                    nd1 = ar_nod(1)
                    nd2 = ar_nod(2)
                    nd3 = ar_nod(3)
                    nd4 = ar_nod(4)
                    Select Case ibig
                        Case 1
                            If Not add_element(num_elements, num_elements_allocated, elements, nd1, nd2, nd3, nd1, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                            ' The second add_element is attempted even when the first failed;
                            ' allok and ret_code just record the failure.
                            If Not add_element(num_elements, num_elements_allocated, elements, nd1, nd3, nd4, nd1, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                        Case 2
                            If Not add_element(num_elements, num_elements_allocated, elements, nd2, nd3, nd4, nd2, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                            If Not add_element(num_elements, num_elements_allocated, elements, nd2, nd4, nd1, nd2, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                        Case 3
                            If Not add_element(num_elements, num_elements_allocated, elements, nd3, nd4, nd1, nd3, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                            If Not add_element(num_elements, num_elements_allocated, elements, nd3, nd1, nd2, nd3, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                        Case 4
                            If Not add_element(num_elements, num_elements_allocated, elements, nd4, nd1, nd2, nd4, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                            If Not add_element(num_elements, num_elements_allocated, elements, nd4, nd2, nd3, nd4, subregion_name, ireg, "loop_46()") Then
                                messegef(" Out of memory (1) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If
                    End Select
                End If
            Else
                '
                'SIX NODES
                '
                'Calculate angles between sides and diagonals
                For i = 1 To 6
                    ' Same wrapping as in the four-node case, with 6 in place of 4.
                    xn1 = nodes(ar_nod(i)).x
                    yn1 = nodes(ar_nod(i)).y
                    jp = i + 1
                    jm = i - 1
                    If i = 6 Then jp = 1
                    If i = 1 Then jm = 6
                    xn2 = nodes(ar_nod(jp)).x
                    yn2 = nodes(ar_nod(jp)).y
                    xn3 = nodes(ar_nod(jm)).x
                    yn3 = nodes(ar_nod(jm)).y

                    alf(i) = d_angle(xn1, yn1, xn2, yn2, xn3, yn3)
                Next i

                'Find the maximal angle
                dalf_max = 0
                imax_angle = 0
                For i = 1 To 6
                    If dalf_max < alf(i) Then
                        dalf_max = alf(i)
                        imax_angle = i
                    End If
                Next i

                ' first receives the chosen node, the loop list and the angles. Every test below
                ' reads alf and ar_nod by position after this call.
                first(ar_nod(imax_angle), 6, ar_nod, alf, ret_code)

                ' DBL_EPSILON is the double-precision machine epsilon, so 10 * sqrt
                ' of it is about 1.5E-7 radians. Angles within that distance of π count as
                ' straight. A reflex first corner is cut along the diagonal from ar_nod(1) to
                ' ar_nod(4) into two four-node elements.
                If alf(1) > Math.PI + 10 * sqrt(DBL_EPSILON) Then
                    If Not div2(num_elements, num_elements_allocated, elements, ar_nod, subregion_name, ireg) Then
                        messegef(" Out of memory (2) in 'loop_46'\n")
                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                        allok = False
                    End If
                ElseIf alf(1) > Math.PI + 10 * sqrt(DBL_EPSILON) Or alf(1) < Math.PI - 10 * sqrt(DBL_EPSILON) Then
                    ' The 1-4 cut is used when the opposite corner 4 is at least 80 percent of
                    ' both its neighbours. For example, alf(3) = 2.0, alf(4) = 1.7 and alf(5) =
                    ' 2.1 give 1.7 > 1.6 and 1.7 > 1.68, so div2 is chosen.
                    If alf(4) > 0.8 * alf(3) And alf(4) > 0.8 * alf(5) Then
                        'Try to divide into 2 elements
                        If Not div2(num_elements, num_elements_allocated, elements, ar_nod, subregion_name, ireg) Then
                            messegef(" Out of memory (2) in 'loop_46'\n")
                            ret_code = Return_Code.QG_OUT_OF_MEMORY
                            allok = False
                        End If
                    ElseIf Not div3(num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated, elements, ar_nod, subregion_name, ireg) Then
                        'Divide into 3 elements
                        messegef(" Out of memory (3) in 'loop_46'\n")
                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                        allok = False
                    End If
                Else
                    ' Here alf(1) is inside the band around π. A value exactly on the band edge,
                    ' or an angle that is not a number, passes neither test and falls to the
                    ' internal error at the end of this block.
                    If Math.Abs(alf(1) - Math.PI) < 10 * sqrt(DBL_EPSILON) Then
                        'Count other angles equal to PI
                        j = 0
                        For i = 2 To 6
                            If Math.Abs(alf(i) - Math.PI) < 10 * sqrt(DBL_EPSILON) Then j = j + 1
                        Next
                        If j = 0 Then

                            ' Corner 1 is straight and no other corner is, so the same 80 percent
                            ' rule picks between the 1-4 cut and the centre-node split.
                            If alf(4) > 0.8 * alf(3) And alf(4) > 0.8 * alf(5) Then
                                If Not div2(num_elements, num_elements_allocated, elements, ar_nod, subregion_name, ireg) Then
                                    messegef(" Out of memory (4) in 'loop_46'\n")
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                    allok = False
                                End If
                            ElseIf Not div3(num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated,
                                            elements, ar_nod, subregion_name, ireg) Then
                                messegef(" Out of memory (5) in 'loop_46'\n")
                                ret_code = Return_Code.QG_OUT_OF_MEMORY
                                allok = False
                            End If

                        ElseIf j = 1 Then

                            ' Exactly one other corner is straight, and together these tests and
                            ' the ones after them cover each position from 2 to 6. If the straight
                            ' corner is next to corner 1, div32 gets the positions rotated so that
                            ' the two straight corners become its n1 and n2: (1,2,...) when corner
                            ' 2 is straight and (6,1,...) when corner 6 is.
                            If Math.Abs(alf(2) - Math.PI) < 10 * sqrt(DBL_EPSILON) Or
                               Math.Abs(alf(6) - Math.PI) < 10 * sqrt(DBL_EPSILON) Then
                                'Two consequent angles = PI
                                If Math.Abs(alf(2) - Math.PI) < 10 * sqrt(DBL_EPSILON) Then
                                    allok = div32(1, 2, 3, 4, 5, 6, num_nodes, num_nodes_allocated,
                                                  nodes, num_elements, num_elements_allocated,
                                                  elements, ar_nod, subregion_name, ireg)
                                Else
                                    allok = div32(6, 1, 2, 3, 4, 5, num_nodes, num_nodes_allocated,
                                                  nodes, num_elements, num_elements_allocated,
                                                  elements, ar_nod, subregion_name, ireg)
                                End If
                                ' div32's result is assigned straight to allok, so only the
                                ' message and ret_code are set here.
                                If Not allok Then
                                    messegef(" Out of memory in (6)'loop_46'\n")
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                End If
                            ElseIf Math.Abs(alf(4) - Math.PI) < 10 * sqrt(DBL_EPSILON) Then

                                ' Straight corners at 1 and 4 are the two ends of the 1-4 diagonal
                                ' that div2 cuts along.
                                If Not div2(num_elements, num_elements_allocated, elements, ar_nod, subregion_name, ireg) Then
                                    messegef(" Out of memory in (7)'loop_46'\n")
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                    allok = False
                                End If

                            ElseIf Math.Abs(alf(3) - Math.PI) < 10 * sqrt(DBL_EPSILON) Or
                                   Math.Abs(alf(5) - Math.PI) < 10 * sqrt(DBL_EPSILON) Then

                                ' A straight corner at 3 or 5, together with corner 1, uses the
                                ' split around the centre of all six nodes.
                                If Not div3(num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated,
                                            elements, ar_nod, subregion_name, ireg) Then
                                    messegef(" Out of memory in (8)'loop_46'\n")
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                    allok = False
                                End If
                            End If

                        ElseIf j = 2 Then

                            ' Two other corners are straight. Corners 1, 3 and 5 all straight give
                            ' div42, whose new node is the mean of those three nodes.
                            If Math.Abs(alf(3) - Math.PI) < 10 * sqrt(DBL_EPSILON) And Math.Abs(alf(5) - Math.PI) < 10 * sqrt(DBL_EPSILON) Then

                                If Not div42(num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated,
                                             elements, ar_nod, subregion_name, ireg) Then
                                    messegef(" Out of memory in (9)'loop_46'\n")
                                    ret_code = Return_Code.QG_OUT_OF_MEMORY
                                    allok = False
                                End If
                            Else

                                ' These tests cover the pairs (3,4), (4,5), (2,5), (3,6), (4,6)
                                ' and (2,4) together with corner 1. Each call rotates the
                                ' positions so that div41_a sees its straight corners at n1, n3
                                ' and n4 and div41_b sees them at n1, n4 and n5, and each call
                                ' passes the name of the node at its n3 position.
                                If (Math.Abs(alf(1) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                    Math.Abs(alf(3) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                    Math.Abs(alf(4) - Math.PI) < 10 * sqrt(DBL_EPSILON)) Then

                                    ' Corners 1, 3 and 4: natural order, so n3 is position 3.
                                    If Not div41_a(1, 2, 3, 4, 5, 6, num_nodes, num_nodes_allocated,
                                                   nodes, num_elements, num_elements_allocated,
                                                   elements, ar_nod, subregion_name, ireg, nodes(ar_nod(3)).name) Then
                                        messegef(" Out of memory in (10)'loop_46'\n")
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        allok = False
                                    End If

                                ElseIf (Math.Abs(alf(1) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(4) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(5) - Math.PI) < 10 * sqrt(DBL_EPSILON)) Then

                                    ' Corners 1, 4 and 5: natural order, handled by div41_b's
                                    ' split.
                                    If Not div41_b(1, 2, 3, 4, 5, 6, num_nodes, num_nodes_allocated,
                                                   nodes, num_elements, num_elements_allocated,
                                                   elements, ar_nod, subregion_name, ireg, nodes(ar_nod(3)).name) Then
                                        messegef(" Out of memory in (11)'loop_46'\n")
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        allok = False
                                    End If

                                ElseIf (Math.Abs(alf(1) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(2) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(5) - Math.PI) < 10 * sqrt(DBL_EPSILON)) Then

                                    ' Corners 1, 2 and 5: the rotation starts at position 5, so n3
                                    ' is position 1 and ar_nod(1)'s name is passed.
                                    If Not div41_a(5, 6, 1, 2, 3, 4, num_nodes, num_nodes_allocated,
                                                   nodes, num_elements, num_elements_allocated,
                                                   elements, ar_nod, subregion_name, ireg, nodes(ar_nod(1)).name) Then
                                        messegef(" Out of memory in (12)'loop_46'\n")
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        allok = False
                                    End If

                                ElseIf (Math.Abs(alf(1) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(3) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(6) - Math.PI) < 10 * sqrt(DBL_EPSILON)) Then

                                    ' Corners 1, 3 and 6: the rotation starts at position 3, so n3
                                    ' is position 5.
                                    If Not div41_b(3, 4, 5, 6, 1, 2, num_nodes, num_nodes_allocated,
                                                   nodes, num_elements, num_elements_allocated,
                                                   elements, ar_nod, subregion_name, ireg, nodes(ar_nod(5)).name) Then
                                        messegef(" Out of memory in (13)'loop_46'\n")
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        allok = False
                                    End If

                                ElseIf (Math.Abs(alf(1) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(4) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(6) - Math.PI) < 10 * sqrt(DBL_EPSILON)) Then

                                    ' Corners 1, 4 and 6: the rotation starts at position 4, so n3
                                    ' is position 6.
                                    If Not div41_a(4, 5, 6, 1, 2, 3, num_nodes, num_nodes_allocated,
                                                   nodes, num_elements, num_elements_allocated,
                                                   elements, ar_nod, subregion_name, ireg, nodes(ar_nod(6)).name) Then
                                        messegef(" Out of memory in (14)'loop_46'\n")
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        allok = False
                                    End If

                                ElseIf (Math.Abs(alf(1) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(2) - Math.PI) < 10 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(4) - Math.PI) < 10 * sqrt(DBL_EPSILON)) Then

                                    ' Corners 1, 2 and 4: the same rotation as above, but with
                                    ' div41_b, which sees its straight corners at n1 = 4, n4 = 1
                                    ' and n5 = 2.
                                    If Not div41_b(4, 5, 6, 1, 2, 3, num_nodes, num_nodes_allocated,
                                                   nodes, num_elements, num_elements_allocated,
                                                   elements, ar_nod, subregion_name, ireg, nodes(ar_nod(6)).name) Then
                                        messegef(" Out of memory in (15)'loop_46'\n")
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        allok = False
                                    End If
                                Else
                                    ' The remaining pairs (2,3), (2,6) and (5,6) each form three
                                    ' consecutive straight corners with corner 1: (1,2,3), (6,1,2)
                                    ' and (5,6,1).
                                    messegef("Three consequent angles = PI\n")

                                    ' These tests use a tolerance ten times wider, about 1.5E-6
                                    ' radians. They hand the middle node of the first straight run
                                    ' found to first before div2 cuts the loop. For the run
                                    ' (6,1,2), that middle node is ar_nod(1).
                                    If (Math.Abs(alf(1) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(2) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                        Math.Abs(alf(3) - Math.PI) < 100 * sqrt(DBL_EPSILON)) Then
                                        first(ar_nod(2), 6, ar_nod, alf, ret_code)

                                    ElseIf (Math.Abs(alf(2) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(3) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(4) - Math.PI) < 100 * sqrt(DBL_EPSILON)) Then
                                        first(ar_nod(3), 6, ar_nod, alf, ret_code)

                                    ElseIf (Math.Abs(alf(3) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(4) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(5) - Math.PI) < 100 * sqrt(DBL_EPSILON)) Then
                                        first(ar_nod(4), 6, ar_nod, alf, ret_code)

                                    ElseIf (Math.Abs(alf(4) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(5) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(6) - Math.PI) < 100 * sqrt(DBL_EPSILON)) Then
                                        first(ar_nod(5), 6, ar_nod, alf, ret_code)

                                    ElseIf (Math.Abs(alf(5) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(6) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(1) - Math.PI) < 100 * sqrt(DBL_EPSILON)) Then
                                        first(ar_nod(6), 6, ar_nod, alf, ret_code)

                                    ElseIf (Math.Abs(alf(6) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(1) - Math.PI) < 100 * sqrt(DBL_EPSILON) And
                                            Math.Abs(alf(2) - Math.PI) < 100 * sqrt(DBL_EPSILON)) Then
                                        first(ar_nod(1), 6, ar_nod, alf, ret_code)
                                    Else
                                        ' No run of three is found even at the wider tolerance.
                                        ' GoTo skips div2 and goes straight to the final check and
                                        ' display.
                                        messegef("Internal error (A) in loop_46()\n")
                                        allok = False
                                        ret_code = Return_Code.QG_INTERNAL_ERROR_46
                                        GoTo Err_Proc
                                    End If
                                    If Not div2(num_elements, num_elements_allocated, elements, ar_nod, subregion_name, ireg) Then
                                        messegef(" Out of memory (2) in 'loop_46'\n")
                                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                                        allok = False
                                    End If

                                End If
                            End If

                        ElseIf j = 3 Then

                            ' j = 3 means four straight corners counting corner 1, and j of 4 or 5
                            ' means five or six. No split is tried for these.
                            messegef(" In 'loop_46': four angles in 6-edged loop = PI.\n ")
                            allok = False
                            ret_code = Return_Code.QG_INTERNAL_ERROR_46
                        Else

                            messegef("    More than 4 angles in 6-edged loop = PI\n")
                            allok = False
                            ret_code = Return_Code.QG_INTERNAL_ERROR_46
                        End If
                    Else
                        ' alf(1) is neither inside the band nor outside it by the earlier tests,
                        ' so no split applies.
                        allok = False
                        ret_code = Return_Code.QG_INTERNAL_ERROR_46
                    End If
                End If
            End If

        ElseIf n46 = 5 Then
            '
            'FIVE NODES
            '
            For i = 1 To 5
                ' Same wrapping with five positions.
                xn1 = nodes(ar_nod(i)).x
                yn1 = nodes(ar_nod(i)).y
                jp = i + 1
                jm = i - 1
                If i = 5 Then jp = 1
                If i = 1 Then jm = 5
                xn2 = nodes(ar_nod(jp)).x
                yn2 = nodes(ar_nod(jp)).y
                xn3 = nodes(ar_nod(jm)).x
                yn3 = nodes(ar_nod(jm)).y

                alf(i) = d_angle(xn1, yn1, xn2, yn2, xn3, yn3)
            Next i

            'Angle less than 3 degrees: merge the neighbour nodes
            For i = 1 To 5
                ' The value is 3 degrees in radians. At such a corner the two edges almost
                ' overlap, so the corner's two neighbours are fused instead of meshed.
                If alf(i) < 0.05235987755982988 Then
                    jp = i + 1
                    jm = i - 1
                    If i = 5 Then jp = 1
                    If i = 1 Then jm = 5
                    ' The merge keeps ar_nod(jp)'s node and rewrites ar_nod(jm) to it. Both are
                    ' renumbered, so the entries read below are valid for the compacted node
                    ' array.
                    MergeN1AndN2(ar_nod(jp), ar_nod(jm), num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated, elements,
                                 n46, ar_nod, subregion_name, ireg, ret_code)
                    '
                    jp = jp + 1
                    If jp > 5 Then jp = 1
                    '
                    jp2 = jp + 1
                    If jp2 > 5 Then jp2 = 1
                    '
                    Dim ar_nod_tmp(4) As Integer
                    ar_nod_tmp(1) = ar_nod(jm)
                    ar_nod_tmp(2) = ar_nod(jp)
                    ar_nod_tmp(3) = ar_nod(jp2)
                    ' The recursive call's Boolean result is discarded, while ret_code is shared
                    ' by reference. Exit Function then skips the element-count check and the
                    ' display at Err_Proc in this call.
                    loop_46(num_nodes, num_nodes_allocated, nodes, num_elements, num_elements_allocated, elements, 3, ar_nod_tmp,
                            subregion_name, ireg, ret_code)
                    '
                    loop_46 = True
                    Exit Function
                End If
            Next

            '
            ' search PI
            i1 = 0
            For i = 1 To 5
                If Math.Abs(alf(i) - Math.PI) < 0.05235987755982988 Then
                    i1 = i
                    Exit For
                End If
            Next
            '
            If i1 > 0 Then
                'cycle
                i2 = i1 + 1
                If i2 > 5 Then i2 = 1
                '
                i3 = i2 + 1
                If i3 > 5 Then i3 = 1
                '
                'Add element: (ar_nod(i1),ar_nod(i2),ar_nod(i3),ar_nod(i1))
                If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(i1), ar_nod(i2), ar_nod(i3), ar_nod(i1), subregion_name, ireg, "div32()") Then
                    ' In the five- and three-node branches, an add_element failure sets
                    ' QG_INTERNAL_ERROR_46 rather than QG_OUT_OF_MEMORY, and a later element is
                    ' not attempted once an earlier one fails.
                    allok = False
                    ret_code = Return_Code.QG_INTERNAL_ERROR_46

                Else
                    i2 = i3
                    i3 = i2 + 1
                    If i3 > 5 Then i3 = 1
                    i4 = i3 + 1
                    If i4 > 5 Then i4 = 1
                    'Add element: (ar_nod(i1),ar_nod(i2),ar_nod(i3),ar_nod(i4))
                    If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(i1), ar_nod(i2), ar_nod(i3), ar_nod(i4), subregion_name, ireg, "div32()") Then
                        allok = False
                        ret_code = Return_Code.QG_INTERNAL_ERROR_46
                    End If

                End If
            Else
                ' With no nearly straight corner, i2 becomes the first reflex corner and the loop
                ' is fanned from it into three triangles. For i2 = 2 these are (2,3,4,2),
                ' (2,4,5,2) and (2,5,1,2).
                i2 = 0

                For i = 1 To 5
                    If alf(i) > Math.PI Then
                        i2 = i
                        Exit For
                    End If
                Next i

                If i2 > 0 Then

                    i3 = i2 + 1
                    If i3 > 5 Then i3 = 1

                    i4 = i3 + 1
                    If i4 > 5 Then i4 = 1

                    If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(i2), ar_nod(i3), ar_nod(i4), ar_nod(i2), subregion_name, ireg, "div32()") Then
                        allok = False
                        ret_code = Return_Code.QG_INTERNAL_ERROR_46
                    Else
                        i3 = i4
                        i4 = i3 + 1
                        If i4 > 5 Then i4 = 1
                        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(i2), ar_nod(i3), ar_nod(i4), ar_nod(i2), subregion_name, ireg, "div32()") Then
                            allok = False
                            ret_code = Return_Code.QG_INTERNAL_ERROR_46
                        Else
                            i3 = i4
                            i4 = i3 + 1
                            If i4 > 5 Then i4 = 1
                            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(i2), ar_nod(i3), ar_nod(i4), ar_nod(i2), subregion_name, ireg, "div32()") Then
                                allok = False
                                ret_code = Return_Code.QG_INTERNAL_ERROR_46
                            End If
                        End If
                    End If
                Else

                    ' test stays True only if alf(5) is at least as large as every other angle;
                    ' because the comparison is strict, a tie counts as largest.
                    test = True
                    For i = 1 To 4
                        If alf(5) < alf(i) Then test = False
                    Next i

                    If test Then

                        ' With the largest angle at corner 5, the cut runs from corner 5 to corner
                        ' 3: the quad (1,2,3,5) and the triangle (5,3,4,5).
                        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(1), ar_nod(2), ar_nod(3), ar_nod(5), subregion_name, ireg, "div32()") Then
                            allok = False
                            ret_code = Return_Code.QG_INTERNAL_ERROR_46

                        Else

                            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(5), ar_nod(3), ar_nod(4), ar_nod(5), subregion_name, ireg, "div32()") Then
                                allok = False
                                ret_code = Return_Code.QG_INTERNAL_ERROR_46
                            End If
                        End If

                    Else

                        ' Otherwise the cut runs from corner 4 to corner 1: the quad (1,2,3,4) and
                        ' the triangle (4,5,1,4).
                        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(1), ar_nod(2), ar_nod(3), ar_nod(4), subregion_name, ireg, "div32()") Then
                            allok = False
                            ret_code = Return_Code.QG_INTERNAL_ERROR_46

                        Else

                            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(4), ar_nod(5), ar_nod(1), ar_nod(4), subregion_name, ireg, "div32()") Then
                                allok = False
                                ret_code = Return_Code.QG_INTERNAL_ERROR_46
                            End If
                        End If
                    End If
                End If

            End If

        ElseIf n46 = 3 Then
            '
            'THREE NODES
            '
            For i = 1 To 3
                ' Same wrapping with three positions.
                xn1 = nodes(ar_nod(i)).x
                yn1 = nodes(ar_nod(i)).y
                jp = i + 1
                jm = i - 1
                If i = 3 Then jp = 1
                If i = 1 Then jm = 3
                xn2 = nodes(ar_nod(jp)).x
                yn2 = nodes(ar_nod(jp)).y
                xn3 = nodes(ar_nod(jm)).x
                yn3 = nodes(ar_nod(jm)).y

                alf(i) = d_angle(xn1, yn1, xn2, yn2, xn3, yn3)
            Next i

            'Angle less than 3 degrees: merge the neighbour nodes
            For i = 1 To 3
                ' Here the merge is the whole result. No element is added, and the call returns
                ' True without reaching Err_Proc. For i = 2, the nodes ar_nod(3) and ar_nod(1) are
                ' fused.
                If alf(i) < 0.05235987755982988 Then
                    jp = i + 1
                    jm = i - 1
                    If i = 3 Then jp = 1
                    If i = 1 Then jm = 3
                    MergeN1AndN2(ar_nod(jp), ar_nod(jm), num_nodes, num_nodes_allocated, nodes,
                                 num_elements, num_elements_allocated,
                                 elements, n46, ar_nod, subregion_name, ireg, ret_code)
                    loop_46 = True
                    Exit Function
                End If
            Next
            '
            'One element with a degenerated side
            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(1), ar_nod(2), ar_nod(3), ar_nod(1), subregion_name, ireg, "div32()") Then
                allok = False
                ret_code = Return_Code.QG_INTERNAL_ERROR_46
            End If

        Else 'Strange!
            ' Counts other than 3 to 6 add nothing and report an internal error.
            allok = False
            ret_code = Return_Code.QG_INTERNAL_ERROR_46
        End If

Err_Proc:
        ' A branch that leaves allok True but added no element is turned into an internal error.
        ' The merge paths never get here, because they leave through Exit Function.
        If num_elements = num_el_sav And allok Then
            allok = False 'Internal error ###
            ret_code = Return_Code.QG_INTERNAL_ERROR_46
        End If

        ' Runs on every path that reaches Err_Proc, including the GoTo from the six-node branch,
        ' with the node and element counts as they now stand.
        SetEntitiesForDisplay(num_nodes, num_elements, nodes, elements)
        Return allok
    End Function

    ''' <summary>
    ''' Divide 6-edged area into two 4-edged areas 
    ''' </summary>
    ''' <param name="num_elements">[in,out] Number of already created elements</param>
    ''' <param name="num_elements_allocated">[in,out]Number of  elements allocated in memory </param>
    ''' <param name="elements">[in,out] Array of elements </param>
    ''' <param name="ar_nod">[in] Initial array of nodes </param>
    ''' <param name="subregion_name">[in] The name of the subregion</param>
    ''' <param name="ireg">[in] Number of the material</param>
    ''' <returns>True (-1) on success, 0 on failure</returns>
    Private Function div2(ByRef num_elements As Integer,
                          ByRef num_elements_allocated As Integer,
                          ByRef elements() As Type_Element,
                          ByRef ar_nod() As Integer,
                          ByRef subregion_name As String, ByRef ireg As Integer) As Integer
        ' The result type is Integer, so True is returned as -1 and False as 0. Callers write Not
        ' div2(...), and Not on -1 gives 0 and on 0 gives -1, so the test behaves like a Boolean
        ' one.
        Dim rc As Boolean

        ' The two quads share the diagonal from ar_nod(1) to ar_nod(4). For a loop 1..6 they are
        ' (1,2,3,4) and (4,5,6,1), and the second is not attempted if the first fails.
        rc = add_element(num_elements, num_elements_allocated, elements, ar_nod(1), ar_nod(2), ar_nod(3), ar_nod(4), subregion_name, ireg, "div2()  (1)")

        If rc = False Then Return False
        'Error: Out of memory (3) in 'add_element'

        rc = add_element(num_elements, num_elements_allocated, elements, ar_nod(4), ar_nod(5), ar_nod(6), ar_nod(1), subregion_name, ireg, "div2()  (2)")

        If rc = False Then Return False
        'Error: Out of memory (4) in 'add_element'
        Return True
    End Function

    ''' <summary>
    ''' Divide 6-edged area into three 4-edged areas around a central node
    ''' </summary>
    ''' <param name="num_nodes">[in,out] Number of created nodes</param>
    ''' <param name="num_nodes_allocated">[in,out] Number of  nodes allocated in memory </param>
    ''' <param name="nodes">[in,out] Array of nodes </param>
    ''' <param name="num_elements">[in,out] Number of already created elements</param>
    ''' <param name="num_elements_allocated">[in,out]Number of  elements allocated in memory </param>
    ''' <param name="elements">[in,out] Array of elements </param>
    ''' <param name="ar_nod">[in] Initial array of nodes </param>
    ''' <param name="subregion_name">[in] The name of the subregion</param>
    ''' <param name="ireg">[in] Number of the material</param>
    ''' <returns>True on success</returns>
    Private Function div3(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node,
                        ByRef num_elements As Integer,
                        ByRef num_elements_allocated As Integer,
                        ByRef elements() As Type_Element, ByRef ar_nod() As Integer,
                         ByRef subregion_name As String, ByRef ireg As Integer) As Boolean

        ' The centre node is appended before any element, so its number num_nodes can serve as the
        ' fourth corner of all three quads. The count grows before the capacity check, so the
        ' check tests the slot about to be written.
        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return False
            End If
        End If
        ' Each node created in this module gets the same owner flag and the subregion's name.
        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(num_nodes).name, subregion_name)
        ' The coordinates start at zero because the loop below adds into them, and the slot can
        ' still hold an earlier node's values.
        nodes(num_nodes).x = 0.0R
        nodes(num_nodes).y = 0.0R

        ' Each of the six loop nodes adds one sixth of its coordinates, giving their plain
        ' average. For example, a regular hexagon centred on (0,0) yields (0,0).
        For pv = 1 To 6
            nodes(num_nodes).x = nodes(num_nodes).x + nodes(ar_nod(pv)).x / 6.0R
            nodes(num_nodes).y = nodes(num_nodes).y + nodes(ar_nod(pv)).y / 6.0R
        Next
        '
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(1), ar_nod(2), ar_nod(3), num_nodes, subregion_name, ireg, "div3()  (1)") Then
            'Error: Out of memory (5) in 'add_element'
            Return False
        End If
        '
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(3), ar_nod(4), ar_nod(5), num_nodes, subregion_name, ireg, "div3()  (2)") Then
            'Error: Out of memory (6) in 'add_element'
            Return False
        End If
        '
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(5), ar_nod(6), ar_nod(1), num_nodes, subregion_name, ireg, "div3()  (3)") Then
            'Error: Out of memory (6) in 'add_element'
            Return False
        End If
        Return True
        '
    End Function

    ''' <summary>
    ''' loop_46 calls this when the corners at positions n1 and n2 are straight. It adds node A
    ''' halfway between n1 and n5 and node B halfway between n2 and n4, then builds four quads:
    ''' (n1,n2,B,A), (n4,n5,A,B), (n2,n3,n4,B) and (n5,n6,n1,A). The positions index ar_nod, so a
    ''' caller rotates the loop by passing them in shifted order.
    ''' </summary>
    Private Function div32(ByRef n1 As Integer, ByRef n2 As Integer, ByRef n3 As Integer, ByRef n4 As Integer,
                                  ByRef n5 As Integer, ByRef n6 As Integer, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer,
                        ByRef num_elements_allocated As Integer,
                        ByRef elements() As Type_Element, ByRef ar_nod() As Integer,
                         ByRef subregion_name As String, ByRef ireg As Integer) As Boolean

        ' A takes number num_nodes here and B the next one, so below num_nodes - 1 means A and
        ' num_nodes means B. This holds because both are appended one after the other in this
        ' call.
        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return False
            End If
        End If
        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(num_nodes).name, subregion_name)
        ' In the rotated call (6,1,2,3,4,5), A lies halfway between ar_nod(6) and ar_nod(4), and B
        ' halfway between ar_nod(1) and ar_nod(3).
        nodes(num_nodes).x = (nodes(ar_nod(n1)).x + nodes(ar_nod(n5)).x) / 2.0R
        nodes(num_nodes).y = (nodes(ar_nod(n1)).y + nodes(ar_nod(n5)).y) / 2.0R

        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return False
            End If
        End If

        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(num_nodes).name, subregion_name)
        nodes(num_nodes).x = (nodes(ar_nod(n2)).x + nodes(ar_nod(n4)).x) / 2.0R
        nodes(num_nodes).y = (nodes(ar_nod(n2)).y + nodes(ar_nod(n4)).y) / 2.0R
        '
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n1), ar_nod(n2), num_nodes, num_nodes - 1, subregion_name, ireg, "div32()") Then
            'Error: Out of memory (7) in 'add_element'
            Return False
        End If
        '
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n4), ar_nod(n5), num_nodes - 1, num_nodes, subregion_name, ireg, "div32()") Then
            'Error: Out of memory (8) in 'add_element'
            Return False
        End If
        '
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n2), ar_nod(n3), ar_nod(n4), num_nodes, subregion_name, ireg, "div32()") Then
            'Error: Out of memory (8) in 'add_element'
            Return False
        End If
        '
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n5), ar_nod(n6), ar_nod(n1), num_nodes - 1, subregion_name, ireg, "div32()") Then
            'Error: Out of memory (9) in 'add_element'
            Return False
        End If
        Return (True)
    End Function

    ''' <summary>
    ''' Divide 6-edged area into three 4-edged areas around the centre of nodes 1, 3 and 5
    ''' </summary>
    ''' <param name="num_nodes">[in,out] Number of created nodes</param>
    ''' <param name="num_nodes_allocated">[in,out] Number of  nodes allocated in memory </param>
    ''' <param name="nodes">[in,out] Array of nodes </param>
    ''' <param name="num_elements">[in,out] Number of already created elements</param>
    ''' <param name="num_elements_allocated">[in,out]Number of  elements allocated in memory </param>
    ''' <param name="elements">[in,out] Array of elements </param>
    ''' <param name="ar_nod">[in] Initial array of nodes </param>
    ''' <returns>True on success</returns>
    Private Function div42(ByRef num_nodes As Integer,
                                      ByRef num_nodes_allocated As Integer,
                                      ByRef nodes() As Type_Node,
                                      ByRef num_elements As Integer,
                                      ByRef num_elements_allocated As Integer,
                                      ByRef elements() As Type_Element,
                                      ByRef ar_nod() As Integer,
                                      ByRef subregion_name As String,
                                      ByRef ireg As Integer) As Boolean

        ' loop_46 calls this when corners 1, 3 and 5 are straight. The new node c becomes the
        ' shared corner of three quads.
        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return False
            End If
        End If
        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(num_nodes).name, subregion_name)
        ' For example, nodes at (0,0), (3,0) and (0,3) give c = (1,1).
        nodes(num_nodes).x = (nodes(ar_nod(1)).x + nodes(ar_nod(3)).x + nodes(ar_nod(5)).x) / 3.0R
        nodes(num_nodes).y = (nodes(ar_nod(1)).y + nodes(ar_nod(3)).y + nodes(ar_nod(5)).y) / 3.0R

        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(1), ar_nod(2), ar_nod(3), num_nodes, subregion_name, ireg, "div42") Then
            'Error: Out of memory (10) in 'add_element'
            Return False
        End If

        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(3), ar_nod(4), ar_nod(5), num_nodes, subregion_name, ireg, "div42") Then
            'Error: Out of memory (11) in 'add_element'
            Return False
        End If
        ' (6,1,c,5) is a rotation of (5,6,1,c), so it keeps the same corner order and orientation
        ' as the other two quads.
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(6), ar_nod(1), num_nodes, ar_nod(5), subregion_name, ireg, "div42") Then
            'Error: Out of memory (12) in 'add_element'
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Divide 6-edged area with straight angles into 4-edged areas
    ''' </summary>
    ''' <param name="num_nodes">[in,out] Number of created nodes</param>
    ''' <param name="num_nodes_allocated">[in,out] Number of  nodes allocated in memory </param>
    ''' <param name="nodes">[in,out] Array of nodes </param>
    ''' <param name="num_elements">[in,out] Number of already created elements</param>
    ''' <param name="num_elements_allocated">[in,out]Number of  elements allocated in memory </param>
    ''' <param name="elements">[in,out] Array of elements </param>
    ''' <param name="ar_nod">[in] Initial array of nodes </param>
    ''' <param name="subregion_name">[in] The name of the subregion</param>
    ''' <param name="ireg">[in] Number of the material</param>
    ''' <returns>True on success</returns>
    Private Function div41_a(ByRef n1 As Integer, ByRef n2 As Integer, ByRef n3 As Integer, ByRef n4 As Integer,
                                  ByRef n5 As Integer, ByRef n6 As Integer, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer,
                        ByRef num_elements_allocated As Integer,
                        ByRef elements() As Type_Element, ByRef ar_nod() As Integer,
                         ByRef subregion_name As String, ByRef ireg As Integer,
                         ByRef n3_name As String) As Boolean

        ' loop_46 passes positions with the straight corners at n1, n3 and n4, plus the name of
        ' the node at n3. When that name starts with R, or with L followed by $, the loop is cut
        ' along n1-n4 into two quads and no node is created.
        If Left(n3_name, 1) = "R" Or (Left(n3_name, 1) = "L" And Mid(n3_name, 2, 1) = "$") Then

            '3 - right, (6,3,4) - left curves:
            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n1), ar_nod(n2), ar_nod(n3), ar_nod(n4), subregion_name, ireg, "div41") Then
                'Error: Out of memory (18) in 'add_element'
                Return False
            End If

            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n1), ar_nod(n4), ar_nod(n5), ar_nod(n6), subregion_name, ireg, "div41") Then
                'Error: Out of memory (19) in 'add_element'
                Return False
            End If

            Return True
        End If

        ' Otherwise two nodes are added: pw halfway between n6 and n4, and pz halfway between n1
        ' and n3. Both are stored in module fields before the elements use them.
        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return False
            End If
        End If
        pw = num_nodes
        nodes(pw).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(pw).name, subregion_name)
        nodes(pw).x = (nodes(ar_nod(n6)).x + nodes(ar_nod(n4)).x) / 2.0R
        nodes(pw).y = (nodes(ar_nod(n6)).y + nodes(ar_nod(n4)).y) / 2.0R

        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return False
            End If
        End If
        pz = num_nodes
        nodes(pz).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(pz).name, subregion_name)
        nodes(pz).x = (nodes(ar_nod(n1)).x + nodes(ar_nod(n3)).x) / 2.0R
        nodes(pz).y = (nodes(ar_nod(n1)).y + nodes(ar_nod(n3)).y) / 2.0R

        ' Four quads follow: (n5,n6,pw,n4), (n6,n1,pz,pw), (n1,n2,n3,pz) and (pw,pz,n3,n4). The
        ' last joins both new nodes to the edge n3-n4.
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n5), ar_nod(n6), pw, ar_nod(n4), subregion_name, ireg, "div41") Then
            'Error: Out of memory (20) in 'add_element'
            Return False
        End If

        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n6), ar_nod(n1), pz, pw, subregion_name, ireg, "div41") Then
            'Error: Out of memory (21) in 'add_element'
            Return False
        End If

        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n1), ar_nod(n2), ar_nod(n3), pz, subregion_name, ireg, "div41") Then
            'Error: Out of memory (22) in 'add_element'
            Return False
        End If

        If Not add_element(num_elements, num_elements_allocated, elements, pw, pz, ar_nod(n3), ar_nod(n4), subregion_name, ireg, "div41") Then
            'Error: Out of memory (23) in 'add_element'
            Return False
        End If
        Return True


    End Function

    ''' <summary>
    ''' Divide 6-edged area with straight angles into 4-edged areas
    ''' </summary>
    ''' <param name="num_nodes">[in,out] Number of created nodes</param>
    ''' <param name="num_nodes_allocated">[in,out] Number of  nodes allocated in memory </param>
    ''' <param name="nodes">[in,out] Array of nodes </param>
    ''' <param name="num_elements">[in,out] Number of already created elements</param>
    ''' <param name="num_elements_allocated">[in,out]Number of  elements allocated in memory </param>
    ''' <param name="elements">[in,out] Array of elements </param>
    ''' <param name="ar_nod">[in] Initial array of nodes </param>
    ''' <param name="subregion_name">[in] The name of the subregion</param>
    ''' <param name="ireg">[in] Number of the material</param>
    ''' <returns>True on success</returns>
    Private Function div41_b(
                        ByRef n1 As Integer, ByRef n2 As Integer, ByRef n3 As Integer, ByRef n4 As Integer,
                        ByRef n5 As Integer, ByRef n6 As Integer, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node,
                        ByRef num_elements As Integer, ByRef num_elements_allocated As Integer,
                        ByRef elements() As Type_Element, ByRef ar_nod() As Integer,
                        ByRef subregion_name As String, ByRef ireg As Integer, ByRef n3_name As String) As Boolean

        ' loop_46 passes positions with the straight corners at n1, n4 and n5. The name test and
        ' the two-quad split along n1-n4 are the same as in div41_a.
        If Left(n3_name, 1) = "R" Or (Left(n3_name, 1) = "L" And Mid(n3_name, 2, 1) = "$") Then
            '3 - right, (6,3,4) - left curves:

            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n1), ar_nod(n2), ar_nod(n3), ar_nod(n4), subregion_name, ireg, "div41_b") Then
                'Error: Out of memory (18) in 'add_element'
                Return False
            End If

            If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n1), ar_nod(n4), ar_nod(n5), ar_nod(n6), subregion_name, ireg, "div41_b") Then
                'Error: Out of memory(19) in 'add_element'
                Return False
            End If

            Return True
        End If

        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return (False)
            End If
        End If

        ' Otherwise qa goes halfway between n1 and n5 and qb halfway between n2 and n4, a
        ' different pair of chords from div41_a's.
        qa = num_nodes
        nodes(qa).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(qa).name, subregion_name)
        ' In the rotation (3,4,5,6,1,2), qa lies halfway between ar_nod(3) and ar_nod(1).
        nodes(qa).x = (nodes(ar_nod(n1)).x + nodes(ar_nod(n5)).x) / 2.0R
        nodes(qa).y = (nodes(ar_nod(n1)).y + nodes(ar_nod(n5)).y) / 2.0R

        num_nodes = num_nodes + 1
        If num_nodes > num_nodes_allocated Then
            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                'Error: Out of memory in 'add_node'
                Return (False)
            End If
        End If

        qb = num_nodes
        nodes(qb).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
        StrCpy(nodes(qb).name, subregion_name)
        nodes(qb).x = (nodes(ar_nod(n2)).x + nodes(ar_nod(n4)).x) / 2.0R
        nodes(qb).y = (nodes(ar_nod(n2)).y + nodes(ar_nod(n4)).y) / 2.0R

        ' The quads are (n5,n6,n1,qa), (n1,n2,qb,qa), (n2,n3,n4,qb) and (qa,qb,n4,n5). The second
        ' and fourth share the segment qa-qb, and the third and fourth share n4-qb.
        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n5), ar_nod(n6), ar_nod(n1), qa, subregion_name, ireg, "div41_b") Then
            'Error: Out of memory (20) in 'add_element'
            Return (False)
        End If

        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n1), ar_nod(n2), qb, qa, subregion_name, ireg, "div41_b") Then
            'Error: Out of memory (21) in 'add_element'
            Return (False)
        End If

        If Not add_element(num_elements, num_elements_allocated, elements, ar_nod(n2), ar_nod(n3), ar_nod(n4), qb, subregion_name, ireg, "div41_b") Then
            'Error: Out of memory (22) in 'add_element'
            Return (False)
        End If

        If Not add_element(num_elements, num_elements_allocated, elements, qa, qb, ar_nod(n4), ar_nod(n5), subregion_name, ireg, "div41_b") Then
            'Error: Out of memory (23) in 'add_element'
            Return (False)
        End If
        Return True

    End Function

End Module
