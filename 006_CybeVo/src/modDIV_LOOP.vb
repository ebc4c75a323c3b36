Module modDIV_LOOP
    '-----------------------------------------------------------------------------------------------------------------------------------------------------
    Const search_limit As Short = 7
    ''' <summary>
    ''' Set on every exit of div_loop and always equal to Not div_loop.
    ''' </summary>
    Public meshing_interrupted_in_div_loop As Boolean
    ''' <summary>
    ''' Splits the closed loop ar_nod(1..nn) along a line from a chosen boundary node to a node on
    ''' the opposite side. The two new loops go to ar_nod_1(1..nn1) and ar_nod_2(1..nn2), and the
    ''' new interior nodes are appended to nodes() after the old num_nodes. ar_nod is changed in
    ''' place, and both output arrays must hold up to nn + 20000 entries. Returns False, with
    ''' ret_code set, on any failure.
    ''' </summary>
    Public Function div_loop(ByRef constant_or_linear As Type_Step, ByRef dense_or_sparse As Type_Interior, ByRef fast_or_rigorous As Type_Speed_Option,
                             ByRef nn As Integer, ByRef ar_nod() As Integer, ByRef nodes() As Type_Node, ByRef num_nodes As Integer,
                             ByRef num_nodes_allocated As Integer, ByRef nn1 As Integer, ByRef ar_nod_1() As Integer, ByRef nn2 As Integer, ByRef ar_nod_2() As Integer,
                             ByRef ref As Double, ByRef subregion_name As String, ByRef ret_code As Return_Code) As Boolean
        '-----------------------------------------------------------------------------------------------------------------------------------------------------
        Dim z As Integer, dmax As Double, adiv As Integer, newnum As Integer, i As Integer, ip As Integer
        Dim jp As Integer, l0 As Integer, l1 As Integer, l2 As Integer, st As Double, dst As Double, an_1 As Double
        '-----------------------------------------------------------------------------------------------------------------------------------------------------
        Dim rlngth As Double, nmax As Integer, pp As Double
        Dim ga() As Double = {0}, at_node As Integer, gdst() As Double = {0}
        Dim angles_1() As Double = {0}, short_positive_distance_1() As Double = {0}, max_edges_1() As Double = {0}
        Dim n1 As Integer, n2 As Integer, nn1st As Integer, ind As Integer, nnx1(0) As Integer
        Dim jj As Integer, i1(0) As Integer, il1(0) As Integer, gin(0) As Double, slope1 As Integer
        Dim step0 As Double, step1 As Double, step2 As Double, stepm As Double, max_next As Double, dx As Double
        Dim slope2 As Integer, onedim As Double, added_scores As Double, d0 As Double
        Dim exe() As Boolean = {False}, jpt As Integer, swapped As Boolean
        Dim nx1 As Integer, mm As Integer
        Dim xed As Double, yed As Double, xit As Double, yit As Double, xig As Double, yig As Double
        Dim tem As String, kk As Boolean = True
        '-----------------------------------------------------------------------------------------------------------------------------------------------------
        'NOTE: the input array ar_nod() is supposed to be positively oriented (same orientation as global boundary) in this routine!!
        '-----------------------------------------------------------------------------------------------------------------------------------------------------
        ret_code = Return_Code.QG_SUCCESS
        'Special case for fast(er) algorithm:
        'In the linear case nmax must be set here to any value larger than the number of nodes in the background mesh:
        Select Case fast_or_rigorous
            Case Is = Type_Speed_Option.RIGOROUS : nmax = 1000000000
            Case Is = Type_Speed_Option.FAST : nmax = search_limit
            Case Else
                ret_code = Return_Code.MESHING_UNSUCCESSFUL : div_loop = False : Exit Function
        End Select
        ReDim ga(nn + 1)
        Dim lconvex As Boolean = True
        For i = 1 To nn
            If i = 1 Then
                at_node = 2 : jj = nn
            End If
            If i = nn Then
                at_node = 1 : jj = i - 1
            End If
            If i > 1 And i < nn Then
                at_node = i + 1 : jj = i - 1
            End If
            ' Neighbours wrap around: node 1 uses nodes 2 and nn, node nn uses nodes 1 and nn-1.
            ' For a counterclockwise loop this is the interior angle, e.g. a unit square corner
            ' gives pi/2.
            ga(i) = d_angle(nodes(ar_nod(i)).x, nodes(ar_nod(i)).y, nodes(ar_nod(at_node)).x, nodes(ar_nod(at_node)).y,
                            nodes(ar_nod(jj)).x, nodes(ar_nod(jj)).y)
            ' The bound is Math.PI + 1.0E-6. Angles only that far above pi count as straight, so
            ' rounding noise does not flag a reflex corner.
            If ga(i) <= 3.1415936535897933 And ga(i) > Math.PI Then
                ga(i) = Math.PI
            End If
            'This is how to find out whether the global boundary is convex:
            If ga(i) > 3.1415936535897933 Then
                lconvex = False
            End If
        Next i
        '=================================================================================================================
        ReDim gin(20001), nnx1(nn + 1)
        If nn <= 10 Then
            '-------------------------------------
            ' I. Find the node with the largest value of the angle. If more than one has the same value, use the 1st.
            '-------------------------------------
            dmax = ga(1)
            For i = 1 To nn
                If ga(i) > dmax Then
                    dmax = ga(i)
                End If
            Next i
            ' 1.4*pi, i.e. 252 degrees.
            onedim = 4.39822971502571
            If dmax > onedim Then
                '.. If largest angle > onedimensional angle, store the nodes with angles larger than onedimensional angle
                adiv = 0
                For i = 1 To nn
                    If ga(i) > onedim Then
                        adiv += 1 : nnx1(adiv) = ar_nod(i)
                    End If
                Next i
            Else
                '.. If largest angle < onedimensional angle, store the nodes with angles larger than average angle
                adiv = 0
                For i = 1 To nn
                    ' The threshold is 0.99 times the average interior angle (nn-2)*pi/nn, e.g. nn
                    ' = 6 gives 0.99 * 2.094 = 2.073. The angles of a simple loop sum to
                    ' (nn-2)*pi, so at least the largest one passes.
                    If ga(i) > 3.1101767270538954 * (nn - 2) / nn Then
                        adiv += 1 : nnx1(adiv) = ar_nod(i)
                    End If
                Next i
            End If
        Else
            '-------------------------------------
            ' I. Find the node with the largest value of the angle. If more than one has the same value, use the 1st.
            '-------------------------------------
            dmax = ga(1)
            For i = 2 To nn
                If ga(i) > dmax Then
                    dmax = ga(i)
                End If
            Next i
            For i = 1 To nn
                ' A negative node number is used as a mark. It flags angles within 0.01 of the
                ' maximum, or above pi - 0.01. The marks are removed again before the candidates
                ' are processed.
                If Math.Abs(ga(i) - dmax) < 0.01 Or ga(i) > 3.1315926535897933 Then
                    ar_nod(i) = ar_nod(i) * (-1)
                End If
            Next i
            '-------------------------------------
            ' Find all the nodes with negative numbers in ar_nod and 
            ' approx 10 other nodes with positive numbers in the sequence
            ' following the node at which the angle is a maximum:
            '-------------------------------------
            adiv = 0
            For i = 1 To nn
                If ar_nod(i) > 0 Then
                    Exit For
                End If
            Next i
            ' If no unmarked node exists, i ends at nn+1 and every node becomes a candidate.
            If i <= nn Then
                '.. First store all the nodes with positive numbers in ar_nod() following
                '   the node found with a negative number with angle the maximum in the loop
                '   until a node with a negative number is found:
                If Not first(ar_nod(i), nn, ar_nod, ga, ret_code) Then
                    tem = " (A) Unsuccessful return from first() in div_loop()\n"
                    messegef(tem)
                    ret_code = Return_Code.MESHING_UNSUCCESSFUL : kk = False
                    GoTo 100
                End If
                ReDim gdst(nn + 1)
                '.. Next: determine all the local maxima's i.e. the relative tips of the boundary
                '.. within subsequent pairs of the nodes found with a negative number in ar_nod()):
                jp = 0 : jpt = 0 : ar_nod(nn + 1) = ar_nod(1) : ar_nod(0) = ar_nod(nn)
                For i = 2 To nn
                    If ar_nod(i) < 0 And ar_nod(i - 1) > 0 Then
                        jp = i
                    End If
                    If ar_nod(i) < 0 And ar_nod(i + 1) > 0 Then
                        jpt = i
                    End If
                    If jp > 0 And jpt > 0 Then
                        ' jp..jpt is one run of marked nodes. Its middle node is the candidate,
                        ' and the run's end-to-end chord length is its score. A run of one node
                        ' scores 0.
                        n2 = Int((jp + jpt) / 2) : adiv = adiv + 1 : nnx1(adiv) = Math.Abs(ar_nod(n2))
                        gdst(adiv) = Hypot(nodes(Math.Abs(ar_nod(jpt))).x - nodes(Math.Abs(ar_nod(jp))).x, nodes(Math.Abs(ar_nod(jpt))).y - nodes(Math.Abs(ar_nod(jp))).y)
                        ' An even run length has two middle nodes. For example, jp = 4 and jpt = 7
                        ' give n2 = 5, so nodes 5 and 6 are both added with the same distance.
                        If (n2 * 2) < (jp + jpt) Then
                            adiv = adiv + 1
                            nnx1(adiv) = Math.Abs(ar_nod(n2 + 1))
                            gdst(adiv) = gdst(adiv - 1)
                        End If
                        jp = 0 : jpt = 0
                    End If
                Next i
                '-------------------------------------
                ' II. Sort in place the nodes according to the distances stored in gdst() (largest goes first).
                '     Then take only (approx) the first 10 nodes: i.e. set adiv=10. But if the following
                '     nodes have values of gdst() differing by less than a relative 1.0E-5, take them too.
                '-------------------------------------
                If adiv > 10 Then
                    ' Bubble sort by descending chord length. nnx1 is swapped together with gdst
                    ' so each node keeps its own score.
                    Do
                        swapped = False
                        For i = 1 To adiv - 1
                            If gdst(i + 1) > gdst(i) Then
                                st = gdst(i + 1) : gdst(i + 1) = gdst(i) : gdst(i) = st : ind = nnx1(i + 1)
                                nnx1(i + 1) = nnx1(i) : nnx1(i) = ind : swapped = True
                            End If
                        Next i
                    Loop While swapped
                    ' Keeps 10 candidates plus any that tie with the previous one within a
                    ' relative 1.0E-5, e.g. 5.00000 followed by 4.99998. A zero distance ends the
                    ' list. If no break occurs, i = adiv+1 and adiv is unchanged.
                    For i = 11 To adiv
                        If gdst(i) <> 0 Then
                            If Math.Abs(gdst(i) - gdst(i - 1)) / gdst(i) < 0.00001 Then
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Next i
                    adiv = i - 1
                End If
                If UBound(gdst) > 0 Then
                    ReDim gdst(0)
                End If
                ' Too few runs were found, so the three largest angles are used instead. Strict >
                ' makes the lowest index win ties, and l0, l1 and l2 are always distinct.
                If adiv < 3 Then
                    l0 = 0 : l1 = 0 : l2 = 0
                    dst = -1.0E+32
                    For i = 1 To nn
                        If ga(i) > dst Then
                            dst = ga(i) : l0 = i
                        End If
                    Next i
                    dst = -1.0E+32
                    For i = 1 To nn
                        If i <> l0 Then
                            If ga(i) > dst Then
                                dst = ga(i) : l1 = i
                            End If
                        End If
                    Next i
                    dst = -1.0E+32
                    For i = 1 To nn
                        If i <> l0 And i <> l1 Then
                            If ga(i) > dst Then
                                dst = ga(i) : l2 = i
                            End If
                        End If
                    Next i
                    ' Abs is needed because ar_nod still carries the negative marks here.
                    adiv = 3 : nnx1(1) = Math.Abs(ar_nod(l0)) : nnx1(2) = Math.Abs(ar_nod(l1)) : nnx1(3) = Math.Abs(ar_nod(l2))
                End If
            Else
                adiv = nn
                For i = 1 To nn
                    nnx1(i) = Math.Abs(ar_nod(i))
                Next i
            End If  'If i <= nn Then
        End If  'If nn <= 10 Then
        '=================================================================================================================
        For i = 1 To nn
            ' From here on every entry of ar_nod is positive again.
            ar_nod(i) = Math.Abs(ar_nod(i))
        Next i
        ReDim i1(adiv + 1), il1(adiv + 1), angles_1(adiv + 1)
        ReDim short_positive_distance_1(adiv + 1), max_edges_1(adiv + 1)
        ReDim exe(adiv + 1)
        ip = 1
        ' Candidates are processed in windows ip..jp of at most nmax entries. A later window is
        ' tried only if every candidate in the current one had no visible node.
        If adiv > nmax Then
            jp = nmax
        Else
            jp = adiv
        End If
1:      For z = ip To jp
            '.................................................................................................................
            divide(constant_or_linear, dense_or_sparse, lconvex, nn, ar_nod, ga, nodes, nnx1(z), i1(z), angles_1(z),
                   short_positive_distance_1(z), max_edges_1(z), il1(z), ref, ret_code)
            '.................................................................................................................
            If ret_code = Return_Code.QG_SUCCESS Then
                exe(z) = False
            End If
            If ret_code = Return_Code.QG_NO_VISIBLE_NODE Then
                ' exe(z) = True excludes this candidate from scoring below.
                exe(z) = True
            End If
        Next z
        For z = ip To jp
            If exe(z) = False Then
                ' One usable candidate in the window is enough to stop searching further windows.
                GoTo 2
            End If
        Next z
        If jp >= adiv Then
            messegef(" Warning: no visible node in div_loop().\n")
            ret_code = Return_Code.QG_NO_VISIBLE_NODE : kk = False : GoTo 100
        Else
            ip = jp + 1
            ' Example with nmax = 7 and adiv = 20: the windows are 1-7, 8-14 and 15-20.
            If (ip + nmax) <= (adiv) Then
                jp = ip + (nmax - 1)
            Else
                jp = adiv
            End If
            GoTo 1
        End If
2:      ' From here: not the values when the condition is "exe(z) = True" (visible node not found)
        ' Therefore, among the values found, search for minima:
        '..................................................................................................................................................................................
        '.. limit the values of the short_positive_distance in the interval [0 1] if one does not want that
        '   short_positive_distance is used as first choice "variable" to find the first div_point.
        '..................................................................................................................................................................................
        dst = 1.0E+32 : pp = 0
        For z = ip To jp
            If exe(z) = False Then
                If dst > short_positive_distance_1(z) Then
                    dst = short_positive_distance_1(z)
                End If
                If pp < short_positive_distance_1(z) Then
                    pp = short_positive_distance_1(z)
                End If
            End If
        Next z
        ' Near-equal distances carry no information, so they are zeroed and the angle alone
        ' decides. Otherwise they are scaled by the maximum, e.g. 2, 4, 8 become 0.25, 0.5, 1.
        If adiv = 1 Or Math.Abs(pp - dst) / dst < 0.0001 Then
            '.. actually the condition (pp - dst) / dst = 0 should be verified in all cases where all
            '   the short_positive_distance_1 are not differing more than a couple of hundred bits,
            '   in that case divide by zero is not at all admissible:
            For z = ip To jp
                If exe(z) = False Then
                    short_positive_distance_1(z) = 0
                End If
            Next z
        Else
            For z = ip To jp
                If exe(z) = False Then
                    short_positive_distance_1(z) = short_positive_distance_1(z) / pp
                End If
            Next z
        End If
        dx = 1.0E+32 : l0 = 0
        For z = ip To jp
            If exe(z) = False Then
                '.................................................................................................
                ' For each node, calculate a weighted sum of its scores. Small values are desired in all
                ' variables, so the node having the smallest sum is chosen:
                '.................................................................................................
                added_scores = 0.2 * angles_1(z) + 0.1 * short_positive_distance_1(z)
                If dx > added_scores Then
                    l0 = z : dx = added_scores
                End If
            End If
        Next z
        at_node = il1(l0)
        angles_1 = {0} : short_positive_distance_1 = {0} : max_edges_1 = {0} : il1 = {0} : exe = {False}
        ' The code below treats ar_nod(2) and ar_nod(nn) as the neighbours of nnx1(l0) and
        ' ar_nod(1) as that node.
        If Not first(nnx1(l0), nn, ar_nod, ga, ret_code) Then
            tem = " Unsuccessful return from first() in div_loop()\n"
            messegef(tem) : ret_code = Return_Code.MESHING_UNSUCCESSFUL : kk = False : GoTo 100
        End If
        '-------------------------------------
        newnum = num_nodes : num_nodes = newnum + at_node
        If at_node > 0 Then
            mm = nnx1(l0) : nx1 = i1(l0)
            ' nn1st is the position of the end node nx1 in the loop.
            For nn1st = 1 To nn
                If ar_nod(nn1st) = nx1 Then Exit For
            Next nn1st
            xit = nodes(mm).x - nodes(nx1).x : yit = nodes(mm).y - nodes(nx1).y : rlngth = Hypot(xit, yit) : slope1 = nn1st - 2
            ' slope2 is the parity of slope1, e.g. nn1st = 7 gives slope1 = 5 and slope2 = 1.
            If Int(slope1 / 2) * 2 = slope1 Then
                slope2 = 0
            Else
                slope2 = 1
            End If
            xed = nodes(mm).x - nodes(ar_nod(2)).x : yed = nodes(mm).y - nodes(ar_nod(2)).y
            xig = nodes(mm).x - nodes(ar_nod(nn)).x : yig = nodes(mm).y - nodes(ar_nod(nn)).y
            ' stepm is the mean length of the two edges at the start node mm, e.g. 2 and 4 give 3.
            step0 = 0.5 : step1 = Hypot(xed, yed) : step2 = Hypot(xig, yig) : stepm = step0 * (step1 + step2)
            max_next = 0.5
            xed = nodes(nx1).x - nodes(ar_nod(nn1st - 1)).x : yed = nodes(nx1).y - nodes(ar_nod(nn1st - 1)).y
            xig = nodes(nx1).x - nodes(ar_nod(nn1st + 1)).x : yig = nodes(nx1).y - nodes(ar_nod(nn1st + 1)).y
            ' dmax is the mean length of the two edges at the end node nx1.
            dmax = max_next * (Hypot(xed, yed) + Hypot(xig, yig))
            If Not divline2(dense_or_sparse, rlngth, stepm, dmax, slope2, n1, gin, d0, ref, ret_code) Then
                tem = " Unsuccessful return from divline() in div_loop()\n"
                messegef(tem) : ret_code = Return_Code.MESHING_UNSUCCESSFUL : kk = False : GoTo 100
            End If
            ' divline2 yields n1-1 interior points, at distances gin(1..n1-1) from mm.
            at_node = n1 - 1 : num_nodes = newnum + at_node
            ' The points lie on the ray from mm towards nx1. For example, mm at (0,0), nx1 at
            ' (0,5) and gin(1) = 2 give (0,2).
            an_1 = Atan2(nodes(nx1).y - nodes(mm).y, nodes(nx1).x - nodes(mm).x)
            For i = 1 To n1 - 1
                If (newnum + i) > num_nodes_allocated Then
                    If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                        tem = " Not enough memory (detected in div_loop())\n  in reallocate_nodes().\n"
                        messegef(tem) : kk = False : ret_code = Return_Code.QG_OUT_OF_MEMORY : GoTo 100
                    End If
                End If
                nodes(newnum + i).x = gin(i) * Math.Cos(an_1) + nodes(mm).x
                nodes(newnum + i).y = gin(i) * Math.Sin(an_1) + nodes(mm).y
                nodes(newnum + i).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                StrCpy(nodes(newnum + i).name, subregion_name)
            Next i
        End If
        '.................................................................................................................................................................................
        ' Store the nodes in the array ar_nod_1()
        '.................................................................................................................................................................................
        nn1 = 0
        For z = 1 To nn
            nn1 = nn1 + 1
            If nn1 > (nn + 20000) Then
                kk = False : ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                messegef(" Error in div_loop(): increase SIZE_COORDS_ARRAY\n")
                GoTo 100
            End If
            ar_nod_1(nn1) = ar_nod(z)
            ' Leaving here keeps z at the position of nx1, which the second loop starts from.
            If ar_nod(z) = i1(l0) Then
                GoTo 3
            End If
        Next z
3:
        ' Reverse order runs from nx1 back towards mm and keeps loop 1 positively oriented.
        For i = num_nodes To newnum + 1 Step -1
            nn1 = nn1 + 1
            If nn1 > (nn + 20000) Then
                kk = False : ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                messegef(" Error in div_loop(): increase SIZE_COORDS_ARRAY\n")
                GoTo 100
            End If
            ar_nod_1(nn1) = i
        Next i
        '.................................................................................................................................................................................
        ' Store the nodes in the array ar_nod_2()
        '.................................................................................................................................................................................
        nn2 = 0
        ' Loop 2 runs from nx1 to ar_nod(nn), then mm, then the new nodes forward. In the example
        ' it is a5..a8,a1,101,102, so both loops share the dividing line in opposite directions.
        For i = z To nn
            nn2 = nn2 + 1
            If nn2 > (nn + 20000 - 1) Then
                kk = False : ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                messegef(" Error in div_loop(): increase SIZE_COORDS_ARRAY\n")
                GoTo 100
            End If
            ar_nod_2(nn2) = ar_nod(i)
        Next i
        nn2 = nn2 + 1 : ar_nod_2(nn2) = ar_nod(1)
        For z = newnum + 1 To num_nodes
            nn2 = nn2 + 1
            If nn2 > (nn + 20000 - 1) Then
                kk = False : ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                messegef(" Error in div_loop(): increase SIZE_COORDS_ARRAY\n")
                GoTo 100
            End If
            ar_nod_2(nn2) = z
        Next z
        kk = True
100:
        ' Every exit path, success or failure, passes here, so the work arrays are always
        ' released.
        ReDim ga(0), angles_1(0), short_positive_distance_1(0), max_edges_1(0), gin(0)
        ReDim nnx1(0), i1(0), il1(0), gdst(0), exe(0)
        If Not kk Then
            meshing_interrupted_in_div_loop = True
        Else
            meshing_interrupted_in_div_loop = False
        End If
        div_loop = kk
    End Function
End Module
