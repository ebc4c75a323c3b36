Imports CybeVo.modDataStructures
Imports CybeVo.modD_ANGLE
Imports CybeVo.modESD
Imports CybeVo.modQB

''' <summary>
''' Decides whether a sub-region can be meshed as a structured grid of four-node elements and, if
''' so, builds that grid. is_rectangular compares angles in radians; all_angles_good compares them
''' in degrees.
''' </summary>
Module modIS_RECT
    'PURPOSE: Modified for the "transfinite interpolation".
    '
    '  	Purpose: check if all angles of the supposed element are within
    '  the limits given below.
    Const angle_max As Double = 120.0 'biggest angle in degrees, not connected
    'with PI number.
    '
    'TOO_LARGE (obtuse), and TOO_SMALL angles are in degrees,
    'adopted for "transfinite interpolation":
    Const TOO_LARGE As Double = 150.0
    Const TOO_SMALL As Double = 30.0
    '
    'rectilinear boundary only  identical  element order on opposite sides
    '
    'Purpose: function to check if the boundary consists of countable
    'number of lines, and check if opposite sides have the same
    'number of elements
    'In:
    ' nn - the number of nodes defining the sub-region, at least 4
    ' ar_nod(i) -   array of node numbers, to set up a corner
    '   the first one should be the smalles node "number" to be
    '   defined as corner
    'Out:
    ' is_rectangular - true if it is rectangular
    Function is_rectangular(ByRef nn As Integer, ByRef ar_nod() As Integer, ByRef nodes() As Type_Node, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef elements() As Type_Element, ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef ret_code As Return_Code) As Boolean
        ' Returns True only when a grid was built and passed the angle test. False with ret_code
        ' still QG_SUCCESS means the caller should mesh the region another way. QG_OUT_OF_MEMORY
        ' is set when an array could not grow or the interpolation failed.
        Dim n1, n2, i, j, l, no_angle_max, ni, nj As Integer
        Dim pi As Double
        Dim wall_angle() As Double
        Dim o() As Integer
        Dim o1() As Type_Node
        Dim o2() As Type_Node
        Dim o3() As Type_Node
        Dim o4() As Type_Node
        Dim loc_nodes() As Type_Node
        Dim ar_nod_old() As Integer
        Dim ii, jj As Integer
        Dim mem1, mem2, mem3, mem4 As Integer
        Dim num_nodes_old1, num_elements_old1 As Integer
        Dim all_angles_good2 As Boolean
        Dim temp_r8 As Double
        Dim temp_i As Integer
        Dim change As Boolean
        Dim ret_val As Boolean = True 'function value

        pi = 4 * Math.Atan(1.0)

        'assume default values:
        ret_code = Return_Code.QG_SUCCESS

        ' Both arrays are indexed 1..nn. ar_nod_old holds positions within ar_nod, not node
        ' numbers.
        ReDim wall_angle(nn + 1)
        ReDim ar_nod_old(nn + 1)

        If (nn = 2) Then 'special case
            is_rectangular = False
            Exit Function
        End If

        For i = 1 To nn
            ar_nod_old(i) = i
            If (i = 1) Then
                n1 = 2
                n2 = nn
            End If
            If (i = nn) Then
                n1 = 1
                n2 = nn - 1
            End If
            If (i > 1 And i < nn) Then
                n1 = i + 1
                n2 = i - 1
            End If

            ' Angle at boundary position i, between its next and previous neighbours, wrapping at
            ' both ends of the loop.
            wall_angle(i) = d_angle(nodes(ar_nod(i)).x, nodes(ar_nod(i)).y, nodes(ar_nod(n1)).x, nodes(ar_nod(n1)).y, nodes(ar_nod(n2)).x, nodes(ar_nod(n2)).y)
            ' Snap near-straight angles to exactly pi so floating noise on collinear points does
            ' not change their order in the sort.
            If (wall_angle(i) <= Math.PI + 10 ^ -6 And wall_angle(i) >= Math.PI - 10 ^ -6) Then
                wall_angle(i) = pi
            End If
        Next i
        '
        'Sort the wall_angle() in ascending order, keeping the node
        'indices alongside.
        ' remember the element corresponds to the second node.
        '
        Do
            change = False
            For i = 1 To nn - 1
                If (wall_angle(i + 1) < wall_angle(i)) Then
                    change = True
                    temp_r8 = wall_angle(i + 1)
                    wall_angle(i + 1) = wall_angle(i)
                    wall_angle(i) = temp_r8
                    temp_i = ar_nod_old(i + 1)
                    ar_nod_old(i + 1) = ar_nod_old(i)
                    ar_nod_old(i) = temp_i
                End If
            Next i
        Loop While (change)

        no_angle_max = 3 'default value
        ' After sorting, wall_angle(1) is the smallest angle. If even it exceeds 2*pi/3 (120
        ' degrees), there is no corner to use.
        If (wall_angle(1) > 2 * Math.PI / 3) Then
            '
            'no right angles at all, exit and plan to use the meshing
            'procedure
            '
            is_rectangular = False
            ReDim wall_angle(0)
            ReDim ar_nod_old(0)
            Exit Function

        End If
        'sort the four smallest angles by their node order
        Do
            change = False
            ' Only entries 1..4 are reordered, since i + 1 reaches 4. Positions 5..nn keep their
            ' angle order.
            For i = 1 To no_angle_max
                If (ar_nod_old(i + 1) < ar_nod_old(i)) Then
                    change = True
                    temp_i = ar_nod_old(i + 1)
                    ar_nod_old(i + 1) = ar_nod_old(i)
                    ar_nod_old(i) = temp_i
                    temp_r8 = wall_angle(i + 1)
                    wall_angle(i + 1) = wall_angle(i)
                    wall_angle(i) = temp_r8
                End If
            Next i
        Loop While (change)

        'rectilinear boundary
        ni = ar_nod_old(2) - ar_nod_old(1) - 1
        nj = ar_nod_old(3) - ar_nod_old(2) - 1
        j = ar_nod_old(4) - ar_nod_old(3) - 1
        ' Node counts strictly between consecutive corners must match on opposite sides. The
        ' fourth side wraps past position nn back to 1. Example: nn = 14 with corners at 1, 5, 8,
        ' 12 gives ni = 3, nj = 2, j = 3 and a wrap count of 0 + 2 = 2.
        If (ar_nod_old(1) - 1 + (nn - ar_nod_old(4)) <> nj Or j <> ni) Then
            is_rectangular = False
            ReDim wall_angle(0)
            ReDim ar_nod_old(0)
            Exit Function

        End If

        'continue functioning rectangle detected:
        For i = 5 To nn
            ' Every non-corner boundary node must be nearly straight, between 135 and 225 degrees.
            If (wall_angle(i) > 5 * Math.PI / 4 Or wall_angle(i) < 3 * Math.PI / 4) Then
                is_rectangular = False
                ReDim wall_angle(0)
                ReDim ar_nod_old(0)
                Exit Function
            End If
        Next i
        'we are sure about the angle, so composition is easy.

        ii = ni + 2 'idim: i-direction dimension
        ' The grid size counts both corners of a side. In the example ii = 5, jj = 4, and nn =
        ' 2*(ii + jj) - 4 = 14.
        jj = nj + 2 'jdim: j-direction dimension

        If (num_nodes + ii * jj + 10 > num_nodes_allocated) Then
            If (reallocate_nodes(nodes, num_nodes_allocated) = False) Then
                messegef(" Out of memory in is_rectangular\n" + "  when reallocating nodes() array.\n")
                is_rectangular = False
                ret_code = Return_Code.QG_OUT_OF_MEMORY
                Exit Function
            End If
        End If

        ' o(i + (j - 1)*ii) holds the global node number of grid point (i, j). A 0 marks an
        ' interior point still to be created.
        ReDim o(ii * jj + 1)
        ReDim loc_nodes(ii * jj + 1)
        ReDim o1(ii + 1)
        ReDim o2(ii + 1)
        ReDim o3(jj + 1)
        ReDim o4(jj + 1)
        For i = 1 To ii * jj 'initialize
            o(i) = 0
        Next i

        'IJ-Indexing is used for grid coordinates
        'nodes 1:ii, of the supposed element
        For i = 1 To ii
            ' The grid is laid out from ar_nod(1): the bottom edge is positions 1..ii, so this
            ' relies on a corner sitting at position 1.
            o(i) = ar_nod(i)
            o1(i) = nodes(o(i)).Clone() '1-st region
        Next i 'node 1:ii

        'l=last (ii) coordinate for the transfinite interpolation subroutine
        l = ii + jj - 2
        ' Top row, filled right to left, starting from corner 3 at position ii + jj - 1 and moving
        ' forward along the boundary.
        For i = ii * jj To ii * jj - ii + 1 Step -1
            l = l + 1
            o(i) = ar_nod(l)
        Next i
        '2 -nd region: top edge
        l = (ii + jj - 1) + (ii - 1) + 1
        ' o2 is the top edge read left to right: l runs from corner 4 at 2*ii + jj - 2 down to
        ' corner 3 at ii + jj - 1.
        For i = 1 To ii
            l = l - 1
            o2(i) = nodes(ar_nod(l)).Clone()
        Next i
        'region 3:  region j=const: first edge jdim
        l = nn + 1
        ' Left column above the bottom row. Going up means walking the boundary backwards from
        ' position nn.
        For i = (ii + 1) To ii * (jj - 1) Step ii
            l = l - 1
            o(i) = ar_nod(l)
        Next i
        'region 4:
        o4(1) = nodes(ar_nod(1)).Clone()

        ' Left edge, bottom to top. i = jj gives position nn - jj + 2, which equals corner 4.
        For i = 2 To jj  ' i =jdim = last element
            o4(i) = nodes(ar_nod(nn - i + 2)).Clone()
        Next i
        'region 5
        l = ii
        ' Right column between the corners, walking the boundary forward from position ii + 1.
        For i = ii * 2 To ii * jj - 1 Step ii
            l = l + 1
            o(i) = ar_nod(l)
        Next i
        'region 6: right edge
        For i = 1 To jj
            ' Right edge, bottom to top, from corner 2 at position ii to corner 3.
            o3(i) = nodes(ar_nod(i + ii - 1)).Clone()
        Next i

        'first call
        'on nodes: ar_nod(1)
        If (transfinite_interpolation(ii, jj, o1, o3, o2, o4, loc_nodes) = False) Then
            ' The argument order passes o3 (right edge) as nodes2 and o2 (top edge) as nodes3.
            messegef("Unsuccessful return from transfinite_interpolation()\n")
            ret_val = False 'function value
            ret_code = Return_Code.QG_OUT_OF_MEMORY
        Else

            num_nodes_old1 = num_nodes
            'take care of the node numbering, extend the array if needed
            'in this sub. one value at time

            For i = 1 To ii * jj

                ' Only interior points get new node numbers; boundary points reuse their existing
                ' ones.
                If (o(i) = 0) Then
                    num_nodes = num_nodes + 1
                    o(i) = num_nodes
                    If (UBound(nodes) < num_nodes) Then ReDim Preserve nodes(num_nodes)
                    nodes(o(i)).x = loc_nodes(i).x
                    nodes(o(i)).y = loc_nodes(i).y
                    nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                    StrCpy(nodes(num_nodes).name, subregion_name)
                End If
            Next i

            num_elements_old1 = num_elements

            For l = 1 To jj - 1
                For i = 1 To ii - 1

                    ' Corners are taken in the order (i, l), (i + 1, l), (i + 1, l + 1), (i, l +
                    ' 1), so every element has the same turning sense. The grid yields (ii -
                    ' 1)*(jj - 1) elements, which is 12 in the example.
                    mem1 = o((l - 1) * ii + i)
                    mem2 = o((l - 1) * ii + i + 1)
                    mem3 = o(l * ii + i + 1)
                    mem4 = o(l * ii + i)

                    ' On failure, the jump skips both the angle test and the count reset below.
                    If (add_element(num_elements, num_elements_allocated, elements, mem1, mem2, mem3, mem4, subregion_name, ireg, "is_rectangular()") = False) Then
                        messegef(" Out of memory in is_rectangular():\n" + "cannot reallocate array elements().\n")
                        ret_val = False
                        ret_code = Return_Code.QG_OUT_OF_MEMORY
                        'quit this function, possibly not all the mesh was created....
                        GoTo 1
                    End If

                Next i
            Next l
            'test new elements, if too bad change to old mesh.
            all_angles_good2 = all_angles_good(nodes, num_elements_old1, num_elements, elements)
            ' Rolling back only resets the counters. The new entries stay in the arrays past the
            ' counts and are overwritten by later additions. ret_code stays QG_SUCCESS, so the
            ' caller can try another meshing method.
            If (all_angles_good2 = False) Then
                'if quality of mesh is too bad
                ' remove new elements
                ' remove nodes
                'continue to use old code.
                num_nodes = num_nodes_old1
                num_elements = num_elements_old1
                ret_val = False
            End If
        End If

1:      ReDim wall_angle(0)
        ReDim ar_nod_old(0)
        ReDim loc_nodes(0)
        ReDim o(0)
        ReDim o1(0)
        ReDim o2(0)
        ReDim o3(0)
        ReDim o4(0)
        is_rectangular = ret_val


    End Function

    'Purpose: "transfinite interpolation" takes a 4 curves:
    'geometric following parameters as an input and returns the
    'coordinates of the regularly distributed points inside the region.
    'Present version does not include weigting factors to refine
    'the mesh locally.
    '
    'See also comments below
    'Input:
    'idim - dimension in I direction.
    'jdim - dimension in J direction
    '
    'OUTPUT::
    ' nodes_local(i,j,1:2)
    ' succes or failure of computations
    ' BOTH INPUT nodes and output nodes have the same structure
    'BUT indexing of output nodes_local start with 1, as the standard
    Private Function transfinite_interpolation(ByRef idim As Integer, ByRef jdim As Integer, ByRef nodes1() As Type_Node, ByRef nodes2() As Type_Node, ByRef nodes3() As Type_Node, ByRef nodes4() As Type_Node, ByRef nodes_local() As Type_Node) As Boolean
        ' Boundary layout as written below: nodes1 is row j = 1, nodes3 is row j = jdim, nodes4 is
        ' column i = 1 and nodes2 is column i = idim. Each runs in increasing i or j. Shared
        ' corners are written twice, and the column loop's value is kept.
        Dim i, j, l As Integer
        Dim ip1, im1, jp1, jm1, k, k1, k2, k3, k4 As Integer
        Dim rj, ri, rjh, rih, xi2, yj2 As Double
        Dim xi() As Double
        Dim eta() As Double
        Dim xiarc() As Double
        Dim etarc() As Double
        Dim success As Boolean = True 'for ONE REGION
        '
        ReDim xi(idim + 1)
        ReDim xiarc(idim + 1)
        ReDim eta(jdim + 1)
        ReDim etarc(jdim + 1)
        '
        'INDEXING NOW DESCIBED ,BELOW
        '
        'nodes (1..idim,jdim)
        '
        'Boundary nodes
        '
        'On node structure: first curve is the BOTTOM CURVE.J=1
        'second curve, first node connects to node idim (last)
        'third curve: first point is idim,jdim, near  second Cuve
        'Fourth curve: First node is 1,jdim, near first curve
        '
        For i = 1 To idim
            nodes_local(i) = nodes1(i).Clone()
            nodes_local(i + (jdim - 1) * idim) = nodes3(i).Clone()
        Next i
        For j = 1 To jdim
            nodes_local(1 + (j - 1) * idim) = nodes4(j).Clone()
            nodes_local(idim + (j - 1) * idim) = nodes2(j).Clone()
        Next j

        'distribution of points based on the lengths of the curves:

        xi(1) = 0
        ' Cumulative arc length along the bottom (xi) and the top (xiarc). After normalising, both
        ' run from 0 to 1, so interior points cluster where the boundary nodes do.
        xiarc(1) = 0

        For i = 1 To idim - 1
            xi(i + 1) = xi(i) + Hypot(nodes1(i).x - nodes1(i + 1).x, nodes1(i).y - nodes1(i + 1).y)
            xiarc(i + 1) = xiarc(i) + Hypot(nodes3(i).x - nodes3(i + 1).x, nodes3(i).y - nodes3(i + 1).y)
        Next i


        'Compute eta()
        eta(1) = 0.0
        etarc(1) = 0.0

        For j = 1 To jdim - 1
            eta(j + 1) = eta(j) + Hypot(nodes2(j).x - nodes2(j + 1).x, nodes2(j).y - nodes2(j + 1).y)
            etarc(j + 1) = etarc(j) + Hypot(nodes4(j).x - nodes4(j + 1).x, nodes4(j).y - nodes4(j + 1).y)
        Next j

        ' Guards against a degenerate side, because the normalisation below divides by these
        ' totals.
        If (xi(idim) < 10 ^ -8 Or xiarc(idim) < 10 ^ -8 Or eta(jdim) < 10 ^ -8 Or etarc(jdim) < 10 ^ -8) Then
            messegef(" Input data error: check lengths of the entities\n" + "  (they are too low).\n")
            success = False
        Else

            For i = 1 To idim
                xi(i) /= xi(idim)
                xiarc(i) /= xiarc(idim)
            Next i

            For j = 1 To jdim
                eta(j) /= eta(jdim)
                etarc(j) /= etarc(jdim)
            Next j
            'END of distribution based on the length of the curves
            '
            k1 = 1
            k2 = idim
            k3 = 1 + (jdim - 1) * idim
            k4 = jdim * idim
            For j = 2 To jdim - 1
                '
                rj = 0.5 * (eta(j) + etarc(j))
                ' The interior parameter averages the two opposite sides, so unequal spacing on
                ' them blends across the region.
                rjh = 1 - rj
                yj2 = rj
                k = (j - 1) * idim
                For i = 2 To idim - 1
                    ri = 0.5 * (xi(i) + xiarc(i))
                    rih = 1 - ri
                    xi2 = ri
                    '
                    ip1 = 1 + k
                    ' ip1 is the left boundary node of row j and im1 the right one. jp1 is the
                    ' bottom node of column i and jm1 the top one.
                    im1 = idim + k
                    jp1 = i
                    jm1 = i + (jdim - 1) * idim
                    l = i + k
                    ' Coons-patch blend: a linear blend of the left/right and bottom/top edges,
                    ' minus the bilinear corner term. For the unit square with ri = rj = 0.5: x =
                    ' 0.5*0 + 0.5*1 + 0.5*0.5 + 0.5*0.5 - 0.25*(0 + 1 + 0 + 1) = 0.5.
                    nodes_local(l).x = nodes_local(ip1).x * rih + nodes_local(im1).x * xi2 + nodes_local(jp1).x * rjh + nodes_local(jm1).x * yj2 - nodes_local(k1).x * rih * rjh - nodes_local(k2).x * xi2 * rjh - nodes_local(k3).x * rih * yj2 - nodes_local(k4).x * xi2 * yj2

                    nodes_local(l).y = nodes_local(ip1).y * rih + nodes_local(im1).y * xi2 + nodes_local(jp1).y * rjh + nodes_local(jm1).y * yj2 - nodes_local(k1).y * rih * rjh - nodes_local(k2).y * xi2 * rjh - nodes_local(k3).y * rih * yj2 - nodes_local(k4).y * xi2 * yj2
                    '
                    nodes_local(l).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION

                Next i
            Next j
        End If
        ReDim xi(0)
        ReDim eta(0)
        ReDim xiarc(0)
        ReDim etarc(0)

        transfinite_interpolation = success 'function value

    End Function

    ''' <summary>
    ''' Checks only elements added after num_elements_old. Each corner angle is measured between its
    ''' two neighbours in the element, converted to degrees, and must lie between TOO_SMALL and
    ''' TOO_LARGE (30 to 150). Returns True when no elements were added.
    ''' </summary>
    Private Function all_angles_good(ByRef nodes() As Type_Node, ByRef num_elements_old As Integer, ByRef num_elements As Integer, ByRef elements() As Type_Element) As Boolean
        Dim n1, n2, n3, n4, ie As Integer
        Dim angle1, angle2, angle3, angle4 As Double

        For ie = num_elements_old + 1 To num_elements
            n1 = elements(ie).node1
            n2 = elements(ie).node2
            n3 = elements(ie).node3
            n4 = elements(ie).node4
            angle1 = 180 / Math.PI * d_angle(nodes(n1).x, nodes(n1).y, nodes(n2).x, nodes(n2).y, nodes(n4).x, nodes(n4).y)
            angle2 = 180 / Math.PI * d_angle(nodes(n2).x, nodes(n2).y, nodes(n3).x, nodes(n3).y, nodes(n1).x, nodes(n1).y)
            angle3 = 180 / Math.PI * d_angle(nodes(n3).x, nodes(n3).y, nodes(n4).x, nodes(n4).y, nodes(n2).x, nodes(n2).y)
            angle4 = 180 / Math.PI * d_angle(nodes(n4).x, nodes(n4).y, nodes(n1).x, nodes(n1).y, nodes(n3).x, nodes(n3).y)

            If (angle1 > TOO_LARGE Or angle1 < TOO_SMALL Or angle2 > TOO_LARGE Or angle2 < TOO_SMALL Or angle3 > TOO_LARGE Or angle3 < TOO_SMALL Or angle4 > TOO_LARGE Or angle4 < TOO_SMALL) Then
                all_angles_good = False
                all_angles_good = False
                Exit Function
            End If
        Next ie
        all_angles_good = True

    End Function

End Module
