''' <summary>
''' Removes corners that are too sharp or too reflex from the node loop of each subregion flagged in
''' generation_performed, then renumbers the surviving nodes across the whole mesh. smallang walks
''' each loop corner by corner. Where the angle at a corner is at most 60 deg or above 330 deg, it
''' merges the corner's two neighbours and relinks every element through goto_continue_i. If any
''' element would then get an internal angle above 180 deg, the element connectivity is rolled back.
''' A loop reduced to three nodes is closed with a triangle element. Deleted nodes are marked with
''' coordinates of 1.0E+32 during the pass and squeezed out at the end, so the marking and the final
''' compaction must stay paired.
''' </summary>
Module modSMALLANG

    'Internal angle at a corner of the region below which the corner is removed
    Public Const small_angle1 As Double = 60.0

    'Internal angle at a corner of the region above which the corner is removed
    Public Const large_angle1 As Double = 330.0

    '"ELEMENT_INTERNAL_ANGLE_LIMIT" is the lower limit for any internal angle of any element in the mesh.
    '  If
    '              ELEMENT_INTERNAL_ANGLE_LIMIT < 180.0 deg
    '  then the aspect ratio may be deteriorated. If CODE does not find an acceptable location for a new mesh node while
    '  creating the mesh within the subregion, then it tries to generate a transition triangle in such a way to form a new
    '  smaller internal angle to any triangle.
    '  If
    '              ELEMENT_INTERNAL_ANGLE_LIMIT = 180.0 deg
    '  then the above deterioration of the mesh may not occur.
    Public Const ELEMENT_INTERNAL_ANGLE_LIMIT As Double = 180.0 * 1.0

    'If TRUE the presence of large internal angles at the corners of a region is checked.
    Public Const ACTIVATE_LARGE_INTERNAL_ANGLE_CHECK As Boolean = True

    ''' <summary>
    ''' Returns True when every flagged loop was processed. Returns False as soon as an element next
    ''' to a qualifying corner cannot be found, and in that case the final renumbering is skipped.
    ''' nodes, elements, num_nodes, num_elements and each subregions2 loop (i_loop_nodes,
    ''' loop_nodes) are all updated in place through ByRef.
    ''' </summary>
    Function smallang(ByRef generation_performed() As Boolean, ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef elements() As Type_Element, ByRef num_subregions2 As Integer, ByRef subregions() As Type_Subregion, ByRef subregions2() As Type_Subregion2) As Boolean

        'con = TRUE if OK, con=FALSE not OK
        Static con As Boolean
        ' Working copy of the current loop. Index 0 and index max_n_nod+1 are refreshed on each
        ' corner visit as wrap-around copies of the last and first node, so the array must hold at
        ' least max_n_nod+2 slots.
        Static nodnew() As Integer
        ' i_loop_nodes keeps the loop length at entry so the trailing slots can be cleared
        ' afterwards. max_n_nod is the current length and shrinks as corners are removed.
        Static max_n_nod As Integer, i_loop_nodes As Integer
        Static k As Integer, j As Integer, i_subregions2 As Integer, jj As Integer, ii As Integer
        'xO, yO = corner node
        Static xO As Double, yO As Double
        'xP, yP = node preceding xO,yO
        Static xP As Double, yP As Double
        'xN, yN = node following xO,yO
        Static xN As Double, yN As Double
        ' xx, yy hold the node two steps after the corner. ff is the d_angle value at N taken with
        ' that node and the corner.
        Static xx As Double, yy As Double
        Static aa As Double, ff As Double
        ' Despite the names, Ang_max holds the small-angle limit and Ang_min the large-angle
        ' limit, both in radians.
        Static Ang_min As Double, Ang_max As Double
        Static xnew As Double, ynew As Double
        ' i, i2, i3, i4 are elements found next to the corner. n, l, q, r are slot positions (1 to
        ' 4) inside those elements. m, nk, s, t first hold slot positions and are then overwritten
        ' with the node numbers stored at those slots.
        Dim i As Integer, i2 As Integer, i3 As Integer, i4 As Integer, cnt As Integer
        Dim n As Integer, l As Integer, q As Integer, r As Integer
        Dim m As Integer, nk As Integer, s As Integer, t As Integer, p As Integer
        ' ar_nod maps old node numbers to new ones during the final compaction. vertices is a
        ' snapshot of elements used to undo a rejected relinking.
        Dim ar_nod() As Integer
        Dim vertices() As Type_Element

        con = True

        ' Gives ar_nod a one-slot array so that UBound at ENDFUN has an array to inspect even on
        ' an early exit.
        ReDim ar_nod(0)
        ' 60 deg becomes about 1.0472 rad and 330 deg about 5.7596 rad.
        Ang_max = small_angle1 / 180.0 * Math.PI
        Ang_min = large_angle1 / 180.0 * Math.PI
        ' The snapshot buffer has an upper bound of at least 20001, or num_elements+1 when there
        ' are more elements, so indices 1..num_elements fit. For example, 500 elements give bound
        ' 20001 and 30000 elements give bound 30001.
        If 20001 > num_elements Then
            ReDim vertices(20000 + 1)
        Else
            ReDim vertices(num_elements + 1)
        End If
        ' generation_performed is indexed by the same subregions2 number; loops that are not
        ' flagged are left untouched.
        For i_subregions2 = 1 To num_subregions2
            If generation_performed(i_subregions2) = True Then
                i_loop_nodes = subregions2(i_subregions2).i_loop_nodes
                max_n_nod = subregions2(i_subregions2).i_loop_nodes
                ' Works on a clone; loop_nodes is overwritten only after the Do loop has finished.
                nodnew = subregions2(i_subregions2).loop_nodes.Clone()
                ' Each pass scans corners from j = 1. After any successful removal, the loop is
                ' compacted and control jumps to ENDDO1 to rescan the shorter loop from the start.
                ' A full scan with no removal falls through to Exit Do.
                Do
                    ' A loop with fewer than four nodes ends processing. Three nodes are closed by
                    ' a triangle stored with its fourth node repeating the first. Setting
                    ' max_n_nod to 0 makes the following For empty, so Exit Do is reached and the
                    ' stored loop length becomes 0.
                    If max_n_nod < 4 Then
                        If max_n_nod = 3 Then
                            'create a triangle
                            add_element(num_elements, UBound(elements, 1), elements, nodnew(1), nodnew(2), nodnew(3), nodnew(1), subregions(subregions2(i_subregions2).ireg).name, subregions2(i_subregions2).ireg, "Small_Ang")
                            ' Grows the snapshot buffer if the new element count would exceed it.
                            ' The contents need not be kept, because vertices is refilled from
                            ' elements before each use.
                            If num_elements + 1 > UBound(vertices, 1) Then ReDim vertices(num_elements + 1)
                            max_n_nod = 0
                        Else
                            max_n_nod = 0
                        End If
                    End If
                    ' max_n_nod stays fixed within this For, because every change to the loop
                    ' jumps out to ENDDO1.
                    For j = 1 To max_n_nod
                        ' The wrap copies let j-1 and j+1 address valid neighbours at both ends.
                        ' With max_n_nod = 5, j = 1 reads P from nodnew(0) = nodnew(5), and j = 5
                        ' reads N from nodnew(6) = nodnew(1).
                        nodnew(0) = nodnew(max_n_nod)
                        nodnew(max_n_nod + 1) = nodnew(1)
                        ' O is the corner, N the node after it and P the node before it along the
                        ' loop.
                        xO = nodes(nodnew(j)).x
                        yO = nodes(nodnew(j)).y
                        xN = nodes(nodnew(j + 1)).x
                        yN = nodes(nodnew(j + 1)).y
                        xP = nodes(nodnew(j - 1)).x
                        yP = nodes(nodnew(j - 1)).y
                        ' For j = max_n_nod, the node two ahead wraps to nodnew(2); with 5 nodes
                        ' and j = 5 the sequence is 5, 1, 2.
                        If j + 2 <= max_n_nod + 1 Then
                            xx = nodes(nodnew(j + 2)).x
                            yy = nodes(nodnew(j + 2)).y
                        Else
                            'j+2 > max_n_nod
                            'element 1-2-3-4
                            xx = nodes(nodnew(2)).x
                            yy = nodes(nodnew(2)).y
                        End If
                        ' aa is the d_angle value at the corner O with N and P as the other
                        ' points, compared in radians. The corner is reworked when aa is at most
                        ' Ang_max (60 deg) or above Ang_min (330 deg); any value in between leaves
                        ' it alone.
                        aa = d_angle(xO, yO, xN, yN, xP, yP)
                        ff = d_angle(xN, yN, xx, yy, xO, yO)
                        'If the angle is too small or too large
                        If aa <= Ang_max Or aa > Ang_min Then
                            '|--------------------------|
                            '| Try to fix it            |
                            '|--------------------------|
                            '  Situazione iniziale
                            '   nodnew(j-1)           nodnew(j)
                            '          *--------------*
                            '         /                \
                            '        /                  \
                            '  nodnew(j-2)             *  \
                            '        \               /    \
                            '         \            /      \
                            '           \         /        \
                            '             ---*---          \
                            '            nodnew(j+1)        \
                            '                                *
                            '                            nodnew(j+2)
                            '
                            '  Find out the two elements which share the corner node nodnew(j):
                            '  element i  shares nodnew(j-1) and nodnew(j)
                            '  element i2 shares nodnew(j+1) and nodnew(j)
                            '------------------------------
                            i = 0
                            ' Searches the elements passing the strcmp test against this
                            ' subregion's name for one holding both P and the corner. cnt counts
                            ' matches over the four slots, and n records the corner's slot.
                            For k = 1 To num_elements
                                If strcmp(elements(k).subregion_name, subregions(subregions2(i_subregions2).ireg).name) = False Then
                                    cnt = 0
                                    'node nodnew(j-1) belongs to elements(k)
                                    If elements(k).node1 = nodnew(j - 1) Then
                                        cnt = cnt + 1
                                    End If
                                    If elements(k).node2 = nodnew(j - 1) Then
                                        cnt = cnt + 1
                                    End If
                                    If elements(k).node3 = nodnew(j - 1) Then
                                        cnt = cnt + 1
                                    End If
                                    If elements(k).node4 = nodnew(j - 1) Then
                                        cnt = cnt + 1
                                    End If
                                    'node nodnew(j) belongs to elements(k)
                                    If elements(k).node1 = nodnew(j) Then
                                        cnt = cnt + 1
                                        n = 1
                                    End If
                                    If elements(k).node2 = nodnew(j) Then
                                        cnt = cnt + 1
                                        n = 2
                                    End If
                                    If elements(k).node3 = nodnew(j) Then
                                        cnt = cnt + 1
                                        n = 3
                                    End If
                                    If elements(k).node4 = nodnew(j) Then
                                        cnt = cnt + 1
                                        n = 4
                                    End If
                                    ' The first element reaching cnt = 2 is taken, so among
                                    ' several candidates the lowest element number is used.
                                    If cnt = 2 Then
                                        i = k
                                        Exit For
                                    End If
                                End If
                            Next k
                            ' With no such element, the function returns False through ENDFUN.
                            ' Nodes already marked 1.0E+32 in this call are then not compacted,
                            ' and this loop is not stored back.
                            If i = 0 Then
                                messegef(" In smallang(): warning 51\n")
                                messegef("   (mesh cannot be created: trying to reduce step size.)\n")
                                con = False
                                GoTo ENDFUN
                            End If
                            i2 = 0
                            ' Same search for an element holding both N and the corner; l records
                            ' the corner's slot in it.
                            For k = 1 To num_elements
                                If strcmp(elements(k).subregion_name, subregions(subregions2(i_subregions2).ireg).name) = False Then
                                    cnt = 0
                                    'node nodnew(j+1) belongs to elements(k)
                                    If elements(k).node1 = nodnew(j + 1) Then
                                        cnt = cnt + 1
                                    End If
                                    If elements(k).node2 = nodnew(j + 1) Then
                                        cnt = cnt + 1
                                    End If
                                    If elements(k).node3 = nodnew(j + 1) Then
                                        cnt = cnt + 1
                                    End If
                                    If elements(k).node4 = nodnew(j + 1) Then
                                        cnt = cnt + 1
                                    End If
                                    'node nodnew(j) belongs to elements(k)
                                    If elements(k).node1 = nodnew(j) Then
                                        cnt = cnt + 1
                                        l = 1
                                    End If
                                    If elements(k).node2 = nodnew(j) Then
                                        cnt = cnt + 1
                                        l = 2
                                    End If
                                    If elements(k).node3 = nodnew(j) Then
                                        cnt = cnt + 1
                                        l = 3
                                    End If
                                    If elements(k).node4 = nodnew(j) Then
                                        cnt = cnt + 1
                                        l = 4
                                    End If
                                    If cnt = 2 Then
                                        i2 = k
                                        Exit For
                                    End If
                                End If
                            Next k
                            If i2 = 0 Then
                                messegef(" In smallang(): warning 52\n")
                                messegef("   (mesh cannot be created: trying to reduce step size.)\n")
                                con = False
                                GoTo ENDFUN
                            End If
                            ' m is the slot before the corner in element i, and nk is the slot
                            ' after it in element i2, both cyclic over 1..4. For example, n = 1
                            ' gives m = 4, and l = 4 gives nk = 1. The following blocks replace
                            ' these slot numbers with the node numbers stored there.
                            If n = 1 Then
                                m = 4
                            Else
                                m = n - 1
                            End If
                            If l = 4 Then
                                nk = 1
                            Else
                                nk = l + 1
                            End If
                            If m = 1 Then
                                m = elements(i).node1
                            ElseIf m = 2 Then
                                m = elements(i).node2
                            ElseIf m = 3 Then
                                m = elements(i).node3
                            ElseIf m = 4 Then
                                m = elements(i).node4
                            End If
                            If nk = 1 Then
                                nk = elements(i2).node1
                            ElseIf nk = 2 Then
                                nk = elements(i2).node2
                            ElseIf nk = 3 Then
                                nk = elements(i2).node3
                            ElseIf nk = 4 Then
                                nk = elements(i2).node4
                            End If
                            ' The corner is reworked only when these two node numbers differ. If
                            ' element i's node before the corner is the same node as element i2's
                            ' node after it, nothing changes and the scan moves to the next j.
                            If m <> nk Then
                                ' For a four-node loop, p is the node across from the corner, j+2
                                ' taken cyclically: j = 1 gives nodnew(3) and j = 4 gives
                                ' nodnew(2).
                                If max_n_nod = 4 Then
                                    'p = node opposite to the corner node
                                    If j = 1 Then
                                        p = nodnew(3)
                                    End If
                                    If j = 2 Then
                                        p = nodnew(4)
                                    End If
                                    If j = 3 Then
                                        p = nodnew(1)
                                    End If
                                    If j = 4 Then
                                        p = nodnew(2)
                                    End If
                                    '|-----------------------------------------------|
                                    '| Find out the element sharing nodnew(j-1) and p |
                                    '|-----------------------------------------------|
                                    i3 = 0
                                    ' Finds an element holding both P and p; q records p's slot in
                                    ' it.
                                    For k = 1 To num_elements
                                        If strcmp(elements(k).subregion_name, subregions(subregions2(i_subregions2).ireg).name) = False Then
                                            cnt = 0
                                            If elements(k).node1 = nodnew(j - 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node2 = nodnew(j - 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node3 = nodnew(j - 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node4 = nodnew(j - 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node1 = p Then
                                                cnt = cnt + 1
                                                q = 1
                                            End If
                                            If elements(k).node2 = p Then
                                                cnt = cnt + 1
                                                q = 2
                                            End If
                                            If elements(k).node3 = p Then
                                                cnt = cnt + 1
                                                q = 3
                                            End If
                                            If elements(k).node4 = p Then
                                                cnt = cnt + 1
                                                q = 4
                                            End If
                                            If cnt = 2 Then
                                                i3 = k
                                                Exit For
                                            End If
                                        End If
                                    Next k
                                    ' Missing element: the function returns False with warning 53,
                                    ' exactly like the earlier searches.
                                    If i3 = 0 Then
                                        messegef(" In smallang(): warning 53\n")
                                        messegef("   (mesh cannot be created: trying to reduce step size.)\n")
                                        con = False
                                        GoTo ENDFUN
                                    End If
                                    '|-----------------------------------------------|
                                    '| Find out the element sharing nodnew(j+1) and p |
                                    '|-----------------------------------------------|
                                    i4 = 0
                                    ' Finds an element holding both N and p; r records p's slot in
                                    ' it.
                                    For k = 1 To num_elements
                                        If strcmp(elements(k).subregion_name, subregions(subregions2(i_subregions2).ireg).name) = False Then
                                            cnt = 0
                                            If elements(k).node1 = nodnew(j + 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node2 = nodnew(j + 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node3 = nodnew(j + 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node4 = nodnew(j + 1) Then
                                                cnt = cnt + 1
                                            End If
                                            If elements(k).node1 = p Then
                                                cnt = cnt + 1
                                                r = 1
                                            End If
                                            If elements(k).node2 = p Then
                                                cnt = cnt + 1
                                                r = 2
                                            End If
                                            If elements(k).node3 = p Then
                                                cnt = cnt + 1
                                                r = 3
                                            End If
                                            If elements(k).node4 = p Then
                                                cnt = cnt + 1
                                                r = 4
                                            End If
                                            If cnt = 2 Then
                                                i4 = k
                                                Exit For
                                            End If
                                        End If
                                    Next k
                                    If i4 = 0 Then
                                        messegef(" In smallang(): warning 54\n")
                                        messegef("   (mesh cannot be created: trying to reduce step size.)\n")
                                        con = False
                                        GoTo ENDFUN
                                    End If

                                    ' s becomes the node after p in element i3, and t the node
                                    ' before p in element i4, both cyclic: q = 4 wraps to slot 1
                                    ' and r = 1 wraps to slot 4.
                                    If q = 4 Then
                                        s = 1
                                    Else
                                        s = q + 1
                                    End If
                                    If r = 1 Then
                                        t = 4
                                    Else
                                        t = r - 1
                                    End If
                                    If s = 1 Then
                                        s = elements(i3).node1
                                    ElseIf s = 2 Then
                                        s = elements(i3).node2
                                    ElseIf s = 3 Then
                                        s = elements(i3).node3
                                    ElseIf s = 4 Then
                                        s = elements(i3).node4
                                    End If
                                    If t = 1 Then
                                        t = elements(i4).node1
                                    ElseIf t = 2 Then
                                        t = elements(i4).node2
                                    ElseIf t = 3 Then
                                        t = elements(i4).node3
                                    ElseIf t = 4 Then
                                        t = elements(i4).node4
                                    End If
                                    ' When the elements on both sides of p meet at the same node
                                    ' next to p, the four-node loop is left unchanged at this
                                    ' corner.
                                    If s = t Then
                                        GoTo ENDSE
                                    End If
                                End If

                                ' Midpoint of P and N; for example, P = (0, 0) and N = (2, 4) give
                                ' (1, 2). Only the case where both neighbours belong to the
                                ' subregion moves a node to this point.
                                xnew = (xN + xP) / 2.0
                                ynew = (yN + yP) / 2.0

                                ' Case choice: if both neighbours are subregion nodes, P is folded
                                ' into N and N moves to the midpoint. If only P is, P is folded
                                ' into N, which keeps its position. If only N is, N is folded into
                                ' P. If neither is, the corner is skipped.
                                If nodes(nodnew(j - 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And nodes(nodnew(j + 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Then
                                    ' Elements are snapshotted first. goto_continue_i then relinks
                                    ' the elements one at a time, and as soon as any element
                                    ' reports an internal angle above 180 deg, all element
                                    ' connectivity is restored from vertices and the corner is
                                    ' abandoned. Node coordinates written by goto_continue_i are
                                    ' not part of this snapshot.
                                    For ii = 1 To num_elements
                                        vertices(ii) = elements(ii).Clone()
                                    Next ii
                                    For k = 1 To num_elements
                                        If goto_continue_i(nodes, k, elements, j, nodnew, 1, xnew, ynew) = True Then
                                            For ii = 1 To num_elements
                                                elements(ii) = vertices(ii).Clone()
                                            Next ii
                                            GoTo ENDSE
                                        End If
                                    Next k
                                    ' The corner leaves the loop but keeps its coordinates, so it
                                    ' survives compaction. P is marked with the 1.0E+32 sentinel
                                    ' that the final compaction tests against 1.0E+31. For j = 1,
                                    ' P's real slot is nodnew(max_n_nod), because nodnew(0) is
                                    ' only a copy.
                                    nodnew(j) = 0
                                    If j = 1 Then
                                        nodes(nodnew(max_n_nod)).x = 1.0E+32
                                        nodes(nodnew(max_n_nod)).y = 1.0E+32
                                        nodnew(max_n_nod) = 0
                                    Else
                                        nodes(nodnew(j - 1)).x = 1.0E+32
                                        nodes(nodnew(j - 1)).y = 1.0E+32
                                        nodnew(j - 1) = 0
                                    End If
                                    ' N is reached through nodnew(j+1). For j = max_n_nod that
                                    ' entry is the copy of nodnew(1), which is still nonzero here.
                                    nodes(nodnew(j + 1)).x = xnew
                                    nodes(nodnew(j + 1)).y = ynew
                                ElseIf (nodes(nodnew(j - 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And nodes(nodnew(j + 1)).belongs_to <> Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                                    For ii = 1 To num_elements
                                        vertices(ii) = elements(ii).Clone()
                                    Next ii
                                    For k = 1 To num_elements
                                        If goto_continue_i(nodes, k, elements, j, nodnew, 2, xnew, ynew) = True Then
                                            For ii = 1 To num_elements
                                                elements(ii) = vertices(ii).Clone()
                                            Next ii
                                            GoTo ENDSE
                                        End If
                                    Next k
                                    ' Same removal as above, except that N keeps its original
                                    ' position.
                                    nodnew(j) = 0
                                    If j = 1 Then
                                        nodes(nodnew(max_n_nod)).x = 1.0E+32
                                        nodes(nodnew(max_n_nod)).y = 1.0E+32
                                        nodnew(max_n_nod) = 0
                                    Else
                                        nodes(nodnew(j - 1)).x = 1.0E+32
                                        nodes(nodnew(j - 1)).y = 1.0E+32
                                        nodnew(j - 1) = 0
                                    End If
                                ElseIf (nodes(nodnew(j - 1)).belongs_to <> Enum_Node_Belongs_To.BELONGS_TO_SUBREGION And nodes(nodnew(j + 1)).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                                    For ii = 1 To num_elements
                                        vertices(ii) = elements(ii).Clone()
                                    Next ii
                                    For k = 1 To num_elements
                                        If goto_continue_i(nodes, k, elements, j, nodnew, 3, xnew, ynew) = True Then
                                            For ii = 1 To num_elements
                                                elements(ii) = vertices(ii).Clone()
                                            Next ii
                                            GoTo ENDSE
                                        End If
                                    Next k
                                    ' Here N is the node marked deleted. For j = max_n_nod, N's
                                    ' real slot is nodnew(1), because nodnew(max_n_nod+1) is only
                                    ' a copy.
                                    nodnew(j) = 0
                                    If j = max_n_nod Then
                                        nodes(nodnew(1)).x = 1.0E+32
                                        nodes(nodnew(1)).y = 1.0E+32
                                        nodnew(1) = 0
                                    Else
                                        nodes(nodnew(j + 1)).x = 1.0E+32
                                        nodes(nodnew(j + 1)).y = 1.0E+32
                                        nodnew(j + 1) = 0
                                    End If
                                Else
                                    ' Neither neighbour is a subregion node, so the corner stays.
                                    GoTo ENDSE
                                End If

                                ' Packs out the zeroed slots while keeping their order. For
                                ' example, [7, 0, 0, 9, 4, 5] becomes [7, 9, 4, 5] with max_n_nod
                                ' = 4. Slots past the new length keep old values until they are
                                ' cleared after the Do loop.
                                k = 0
                                For jj = 1 To max_n_nod
                                    If nodnew(jj) <> 0 Then
                                        k = k + 1
                                        nodnew(k) = nodnew(jj)
                                    End If
                                Next jj
                                max_n_nod = k
                                ' Restarts the scan from j = 1 on the shorter loop, since every
                                ' neighbour relation has changed.
                                GoTo ENDDO1
                            End If
                        End If
ENDSE:
                    Next j
                    ' Reached only after a full scan with no removal, or after a closed or empty
                    ' loop.
                    Exit Do
ENDDO1:
                Loop
                ' Clears the slots between the final length and the length at entry, so stale node
                ' numbers do not reach loop_nodes. With 8 nodes at entry and 5 left, slots 6 to 8
                ' become 0.
                For j = max_n_nod + 1 To i_loop_nodes
                    nodnew(j) = 0
                Next j
                subregions2(i_subregions2).i_loop_nodes = max_n_nod
                If nodnew IsNot Nothing Then subregions2(i_subregions2).loop_nodes = nodnew.Clone()
            End If
        Next i_subregions2

        ' Renumbers the whole mesh. Nodes whose x is below 1.0E+31 are kept and shifted down in
        ' place, and ar_nod maps each old number to its new one, or to 0 for a deleted node. With
        ' nodes 1 to 5 and node 3 marked, ar_nod(1..5) = 1, 2, 0, 3, 4. Because k never exceeds j,
        ' shifting never overwrites a node not yet visited.
        ReDim ar_nod(num_nodes + 1)
        k = 0
        For j = 1 To num_nodes
            If nodes(j).x < 1.0E+31 Then
                k = k + 1
                nodes(k) = nodes(j).Clone()
                ar_nod(j) = k
            Else
                ar_nod(j) = 0
            End If
        Next j
        num_nodes = k
        ' Element node numbers are translated through ar_nod; a reference to a deleted node maps
        ' to 0.
        For j = 1 To num_elements
            elements(j).node1 = ar_nod(elements(j).node1)
            elements(j).node2 = ar_nod(elements(j).node2)
            elements(j).node3 = ar_nod(elements(j).node3)
            elements(j).node4 = ar_nod(elements(j).node4)
        Next j
        ' Only the first i_loop_nodes entries of each loop are translated; the cleared slots past
        ' them stay 0.
        For i_subregions2 = 1 To num_subregions2
            For j = 1 To subregions2(i_subregions2).i_loop_nodes
                subregions2(i_subregions2).loop_nodes(j) = ar_nod(subregions2(i_subregions2).loop_nodes(j))
            Next j
        Next i_subregions2
        If UBound(ar_nod, 1) > 0 Then ReDim ar_nod(0)
' Reached both normally and from the early exits; con already holds the outcome.
ENDFUN:
        If UBound(ar_nod, 1) > 0 Then ReDim ar_nod(0)
        smallang = con
    End Function

    '----------------------------------------------------------------------------------
    'Moves the corner of elements(j) as requested by optionn; returns TRUE if the element
    '  then has an internal angle larger than 180 deg.
    Private Function goto_continue_i(ByRef nodes() As Type_Node, ByRef j As Integer, ByRef elements() As Type_Element, ByRef i As Integer, ByRef ar_nod() As Integer, ByRef optionn As Integer, ByRef xnew As Double, ByRef ynew As Double) As Boolean
        ' The locals are Static, so they keep values between calls; each one used is reassigned
        ' before it is read.
        Static ia As Integer, mo As Integer, uv As Integer, ja As Integer
        'xa1, ya1 = coordinate of elements(j).node1
        'xa2, ya2 = coordinate of elements(j).node2
        'xa3, ya3 = coordinate of elements(j).node3
        'xa4, ya4 = coordinate of elements(j).node4
        Static xa1 As Double, ya1 As Double, xa2 As Double, ya2 As Double
        Static xa3 As Double, ya3 As Double, xa4 As Double, ya4 As Double
        Static m As Integer, n As Integer, o As Integer, p As Integer
        Static maxang As Double, ang1 As Double, ang2 As Double, ang3 As Double, ang4 As Double

        ' j is the element examined, and i is the corner's position in ar_nod (the caller's
        ' nodnew), so ar_nod(i-1) is P and ar_nod(i+1) is N. n, o, m, p keep the element's node
        ' numbers from before any change, for the membership tests.
        n = elements(j).node1 : o = elements(j).node2
        m = elements(j).node3 : p = elements(j).node4
        ' Coordinates are read before any relinking. In options 2 and 3 only node numbers change,
        ' so the angle test below uses these values as read.
        xa1 = nodes(elements(j).node1).x : ya1 = nodes(elements(j).node1).y
        xa2 = nodes(elements(j).node2).x : ya2 = nodes(elements(j).node2).y
        xa3 = nodes(elements(j).node3).x : ya3 = nodes(elements(j).node3).y
        xa4 = nodes(elements(j).node4).x : ya4 = nodes(elements(j).node4).y
        '
        Select Case optionn
            Case 1
                '-------
                'Situation: both the preceding and the successive node of the corner are inside the subregion
                '            element i
                '               |
                '        preceding node
                '               |
                '              xO,yO          <--- corner node
                '               |
                '           successive node
                '
                '*************************************************************************
                '  Question: has elements(j) a node equal to the preceding or the successive node?
                '  If not, the element is not affected.
                '------------------------------------------------------------------------
                If Not (n = ar_nod(i - 1)) And Not (n = ar_nod(i + 1)) And
                   Not (o = ar_nod(i - 1)) And Not (o = ar_nod(i + 1)) And
                   Not (m = ar_nod(i - 1)) And Not (m = ar_nod(i + 1)) And
                   Not (p = ar_nod(i - 1)) And Not (p = ar_nod(i + 1)) Then
                    ' An element touching neither P nor N is reported as acceptable, so the caller
                    ' moves on to the next element.
                    goto_continue_i = False
                    Exit Function
                End If
' Only the first matching slot changes. A slot holding P is renumbered to N and given the
' midpoint; otherwise, the slot holding N gets the midpoint.
TIT:
                'The preceding node is replaced by the successive node, which is moved to xnew,ynew
                If elements(j).node1 = ar_nod(i - 1) Then
                    elements(j).node1 = ar_nod(i + 1)
                    xa1 = xnew
                    ya1 = ynew
                ElseIf elements(j).node2 = ar_nod(i - 1) Then
                    elements(j).node2 = ar_nod(i + 1)
                    xa2 = xnew
                    ya2 = ynew
                ElseIf elements(j).node3 = ar_nod(i - 1) Then
                    elements(j).node3 = ar_nod(i + 1)
                    xa3 = xnew
                    ya3 = ynew
                ElseIf elements(j).node4 = ar_nod(i - 1) Then
                    elements(j).node4 = ar_nod(i + 1)
                    xa4 = xnew
                    ya4 = ynew
                ElseIf elements(j).node1 = ar_nod(i + 1) Then
                    xa1 = xnew
                    ya1 = ynew
                ElseIf elements(j).node2 = ar_nod(i + 1) Then
                    xa2 = xnew
                    ya2 = ynew
                ElseIf elements(j).node3 = ar_nod(i + 1) Then
                    xa3 = xnew
                    ya3 = ynew
                ElseIf elements(j).node4 = ar_nod(i + 1) Then
                    xa4 = xnew
                    ya4 = ynew
                End If
                ' Writes the four local coordinates back into nodes, so N's stored position
                ' becomes xnew, ynew as soon as any element containing P or N is processed.
                nodes(elements(j).node1).x = xa1 : nodes(elements(j).node1).y = ya1
                nodes(elements(j).node2).x = xa2 : nodes(elements(j).node2).y = ya2
                nodes(elements(j).node3).x = xa3 : nodes(elements(j).node3).y = ya3
                nodes(elements(j).node4).x = xa4 : nodes(elements(j).node4).y = ya4
            Case 2
                '-------
                'Situation: only the preceding node is inside the subregion
                '            element i
                '               |
                '    node_i = preceding node
                '               |
                '              xO,yO          <--- corner node
                '               |
                '           successive node
                '
                '*************************************************************************
                '  Question: has elements(j) a node equal to the preceding node?
                '  If not, the element is not affected.
                '-------------------------------------------------------------------------
                If Not (n = ar_nod(i - 1)) And Not (o = ar_nod(i - 1)) And
                   Not (m = ar_nod(i - 1)) And Not (p = ar_nod(i - 1)) Then
                    ' An element without P is untouched and reported as acceptable.
                    goto_continue_i = False
                    Exit Function
                End If
                'The preceding node is replaced by the successive node
                If elements(j).node1 = ar_nod(i - 1) Then
                    elements(j).node1 = ar_nod(i + 1)
                ElseIf elements(j).node2 = ar_nod(i - 1) Then
                    elements(j).node2 = ar_nod(i + 1)
                ElseIf elements(j).node3 = ar_nod(i - 1) Then
                    elements(j).node3 = ar_nod(i + 1)
                ElseIf elements(j).node4 = ar_nod(i - 1) Then
                    elements(j).node4 = ar_nod(i + 1)
                End If
            Case 3
                '-------
                'Situation: only the successive node is inside the subregion
                '            element i
                '               |
                '        preceding node
                '               |
                '              xO,yO          <--- corner node
                '               |
                '   successive node = node_i
                '
                '*************************************************************************
                '  Question: has elements(j) a node equal to the successive node?
                '  If not, the element is not affected.
                '------------------------------------------------------------------------
                If Not (n = ar_nod(i + 1)) And Not (o = ar_nod(i + 1)) And
                   Not (m = ar_nod(i + 1)) And Not (p = ar_nod(i + 1)) Then
                    ' An element without N is untouched and reported as acceptable.
                    goto_continue_i = False
                    Exit Function
                End If
                'The successive node is replaced by the preceding node
                If elements(j).node1 = ar_nod(i + 1) Then
                    elements(j).node1 = ar_nod(i - 1)
                ElseIf elements(j).node2 = ar_nod(i + 1) Then
                    elements(j).node2 = ar_nod(i - 1)
                ElseIf elements(j).node3 = ar_nod(i + 1) Then
                    elements(j).node3 = ar_nod(i - 1)
                ElseIf elements(j).node4 = ar_nod(i + 1) Then
                    elements(j).node4 = ar_nod(i - 1)
                End If
        End Select
        ' Each angle is taken at one node with its two cyclic neighbours: node1 with node2 and
        ' node4, node2 with node3 and node1, and so on round the element.
        ang1 = d_angle(xa1, ya1, xa2, ya2, xa4, ya4)
        ang2 = d_angle(xa2, ya2, xa3, ya3, xa1, ya1)
        ang3 = d_angle(xa3, ya3, xa4, ya4, xa2, ya2)
        ang4 = d_angle(xa4, ya4, xa1, ya1, xa3, ya3)
        ' maxang is pi (180 deg). An element with any angle above it makes the caller restore all
        ' elements from its snapshot and skip the corner.
        maxang = 180.0 / 180.0 * Math.PI
        If (ang1 > maxang Or ang2 > maxang Or ang3 > maxang Or ang4 > maxang) Then
            goto_continue_i = True
            goto_continue_i = True
        Else
            goto_continue_i = False
        End If
    End Function

End Module
