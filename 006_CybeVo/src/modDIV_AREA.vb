''' <summary>
''' Meshes each boundary loop of a region by splitting it again and again. A loop with 3 to 6 nodes
''' goes straight to loop_46. A larger loop is either accepted by is_rectangular (dense or fine
''' interiors only) or cut in two by div_loop. After each cut, work goes on with one half in place.
''' When both halves still exceed six nodes, the larger half is pushed onto a stack kept in
''' new_nodes_loop_col, with start offsets in loop_bounds, and popped once the current branch is
''' done, so pieces are handled last-in, first-out. The node, element and loop arrays and ret_code
''' are passed by reference to every helper, which may grow or set them.
''' </summary>
Module modDIV_AREA
    Private Const DRAW_THE_PROCESS As Boolean = True

    ''' <summary>
    ''' Extra headroom added to each per-loop node array and used as the starting capacity of the
    ''' saved-loop node stack.
    ''' </summary>
    Public Const SIZE_COORDS_ARRAY As Short = 20000
    Public Const Ttrue As Boolean = True

    ''' <summary>
    ''' Returns True only when every loop from 1 to num_boundloops is meshed without a helper
    ''' failing. ret_code ends as QG_SUCCESS or MESHING_UNSUCCESSFUL to match. The boundloops
    ''' entries and their loop_nodes are read 1-based, so slot 0 is never visited by the main loop.
    ''' A failure in one loop does not stop the others: control jumps to nextloop and the next loop
    ''' is tried.
    ''' </summary>
    Function div_area(ByRef constant_or_linear As modDataStructures.Type_Step,
                      ByRef dense_or_sparse As modDataStructures.Type_Interior,
                      ByRef fast_or_rigorous As modDataStructures.Type_Speed_Option,
                      ByRef num_nodes As Integer,
                      ByRef num_nodes_allocated As Integer,
                      ByRef nodes As modDataStructures.Type_Node(),
                      ByRef num_elements As Integer,
                      ByRef num_elements_allocated As Integer,
                      ByRef elements As modDataStructures.Type_Element(),
                      ByRef num_boundloops As Integer,
                      ByRef boundloops As modDataStructures.Type_BoundLoop(),
                      ByRef ret_code As modDataStructures.Return_Code) As Boolean

        Dim sbuff As String
        Dim loops_divided() As Boolean

        Dim loop_index As Integer
        Dim i_loop_nodes As Integer
        Dim loop_nodes(0) As Integer
        Dim new_nodes_loop_row(0) As Integer
        Dim new_nodes_bounds_row(0) As Integer
        Dim new_nodes_loop_col(0) As Integer
        Dim loop_bounds(0) As Integer
        Dim i_new_nodes_bounds As Integer
        Dim ref As Double
        Dim all_loops_divided As Boolean
        Dim is_rectangular As Boolean

        Dim iloop As Integer
        Dim i_loop As Integer
        Dim i_bound As Integer
        Dim i_new_nodes As Integer
        Dim i_loop_node As Integer
        Dim index As Integer
        Dim test_boundloops() As modDataStructures.Type_BoundLoop
        Dim i As Integer

        ' loop_index:           index of the loop being divided
        ' i_loop_nodes:         number of nodes in the current loop
        ' loop_nodes:           nodes in the current loop
        ' new_nodes_loop_row:   first loop returned by div_loop
        ' new_nodes_bounds_row: second loop returned by div_loop
        ' new_nodes_loop_col:   nodes of the loops kept for later division
        ' loop_bounds:          start index of each kept loop in new_nodes_loop_col
        ' ref:                  reference (studied) length

        If (constant_or_linear <> modDataStructures.Type_Step.CONSTANT_STEP And Not (constant_or_linear = modDataStructures.Type_Step.LINEAR_STEP)) Then
            ' Any step type other than CONSTANT_STEP or LINEAR_STEP is rejected before anything is
            ' meshed, so the mesh arrays are left untouched.
            modQB.messegef(" In div_area(): STEP must be  CONSTANT or LINEAR\n")
            ret_code = modDataStructures.Return_Code.MESHING_UNSUCCESSFUL
            div_area = False
        Else
            all_loops_divided = True
            ret_code = modDataStructures.Return_Code.QG_SUCCESS

            ' Indices 0 to num_boundloops start as False. An entry becomes True only when its loop
            ' reaches loop_finished, so a loop that jumped to nextloop on failure stays False.
            ReDim loops_divided(num_boundloops)

            For loop_index = 1 To num_boundloops

                modQB.messegef(sbuff)

                i_loop_nodes = boundloops(loop_index).i_loop_nodes
                ' Sized well beyond the loop's own count, because later the halves returned by
                ' div_loop, which may hold nodes it adds, are copied back into this same array.
                ReDim loop_nodes(i_loop_nodes + SIZE_COORDS_ARRAY + 2)
                For iloop = 1 To i_loop_nodes
                    loop_nodes(iloop) = boundloops(loop_index).loop_nodes(iloop)
                Next iloop

                ' Reference length of this loop, handed unchanged to every div_loop call made
                ' while dividing it.
                ref = boundloops(loop_index).ref

                ' loop has more than two sides -- subdivide as desired
                If (i_loop_nodes <> 0) Then
                    Dim temp As Double
                    temp = (i_loop_nodes / 2.0) * 2.0
                    temp = CDbl(i_loop_nodes)

                    Dim i_new_nodes_max As Integer
                    Dim i_new_nodes_bounds_max As Integer

                    ' Maybe it's overkill to allocate this many, but we'll do it anyway.
                    i_new_nodes_max = SIZE_COORDS_ARRAY
                    i_new_nodes_bounds_max = 20000 \ 10
                    ReDim new_nodes_loop_col(i_new_nodes_max + 1)
                    ReDim loop_bounds(i_new_nodes_bounds_max + 2)
                    ' Both half buffers get the same headroom as loop_nodes, since div_loop fills
                    ' them and their contents are later copied into loop_nodes or onto the stack.
                    ReDim new_nodes_loop_row(i_loop_nodes + 2 + SIZE_COORDS_ARRAY)
                    ReDim new_nodes_bounds_row(i_loop_nodes + 2 + SIZE_COORDS_ARRAY)

                    ' Small loops are not divided: 0 to 2 nodes enclose nothing and count as done,
                    ' while 3 to 6 nodes are meshed whole by loop_46. Only loops of 7 or more
                    ' nodes enter the division cycle below.
                    If (i_loop_nodes < 7) Then
                        If (i_loop_nodes <= 2) Then
                            GoTo loop_finished
                        Else
                            If (Not loop_46(num_nodes,
                                            num_nodes_allocated,
                                            nodes,
                                            num_elements,
                                            num_elements_allocated,
                                            elements,
                                            i_loop_nodes,
                                            loop_nodes, boundloops(loop_index).subregion_name, boundloops(loop_index).ireg,
                                            ret_code)) Then

                                modQB.messegef(" Unsuccessful return from 'loop_46'\n")

                                all_loops_divided = False
                                GoTo nextloop

                            End If

                        End If
                        GoTo loop_finished

                    End If

                    ' The first saved loop on the stack will start at offset 1 of
                    ' new_nodes_loop_col. loop_bounds(k + 1) always holds one past the end of
                    ' saved loop k.
                    loop_bounds(1) = 1

                    ' Number of saved loops on the stack; zero means the current piece is the last
                    ' one left for this boundary loop.
                    i_new_nodes_bounds = 0
                    Do
                        ' The rectangle test runs only for DENSE or FINE interiors. Any other
                        ' interior setting always divides. When the test returns True, no cut is
                        ' made and control goes straight to popping the next saved piece.
                        If (dense_or_sparse = modDataStructures.Type_Interior.DENSE Or dense_or_sparse = modDataStructures.Type_Interior.FINE) Then
                            is_rectangular = modIS_RECT.is_rectangular(i_loop_nodes,
                                                                       loop_nodes,
                                                                       nodes,
                                                                       num_nodes,
                                                                       num_nodes_allocated,
                                                                       elements,
                                                                       num_elements,
                                                                       num_elements_allocated,
                                                                       boundloops(loop_index).subregion_name, boundloops(loop_index).ireg,
                                                                       ret_code)
                        Else
                            is_rectangular = False
                        End If

                        If (Not is_rectangular) Then

                            ' A non-rectangular result is only trusted while ret_code is still
                            ' QG_SUCCESS. Otherwise this loop is abandoned.
                            If (ret_code <> modDataStructures.Return_Code.QG_SUCCESS) Then
                                modQB.messegef(" Problems after return from is_rectangular()\n in div_area()\n")
                                all_loops_divided = False
                                GoTo nextloop
                            End If
                            ' Cuts the current piece in two. The first half comes back as i_loop
                            ' nodes in new_nodes_loop_row and the second as i_bound nodes in
                            ' new_nodes_bounds_row, both 1-based.
                            If (Not div_loop(constant_or_linear,
                                             dense_or_sparse,
                                             fast_or_rigorous,
                                             i_loop_nodes,
                                             loop_nodes,
                                             nodes,
                                             num_nodes,
                                             num_nodes_allocated,
                                             i_loop,
                                             new_nodes_loop_row,
                                             i_bound,
                                             new_nodes_bounds_row,
                                             ref,
                                             boundloops(loop_index).subregion_name,
                                             ret_code)) Then

                                all_loops_divided = False
                                GoTo nextloop
                            End If
                            ' Builds a preview copy of the loop list with the current entry
                            ' replaced by the two halves and later entries shifted up one slot.
                            ' boundloops itself is not changed by the preview.
                            ReDim test_boundloops(num_boundloops + 1)
                            For i = 0 To (loop_index - 1)
                                test_boundloops(i) = boundloops(i).Clone()
                            Next i

                            test_boundloops(loop_index).i_loop_nodes = i_loop
                            test_boundloops(loop_index).loop_nodes = CType(new_nodes_loop_row.Clone(), Integer())
                            test_boundloops(loop_index + 1).i_loop_nodes = i_bound
                            test_boundloops(loop_index + 1).loop_nodes = CType(new_nodes_bounds_row.Clone(), Integer())
                            For i = loop_index + 1 To num_boundloops
                                test_boundloops(i + 1) = boundloops(i).Clone()
                            Next i

                            DisplayInformationByForm(
                                    num_nodes,
                                    num_elements,
                                    num_boundloops + 2,
                                    nodes,
                                    elements,
                                    "Divide Area",
                                    test_boundloops,
                                    False,
                                    False,
                                    False,
                                    False,
                                    False)

                            ' Both halves still need cutting. The larger one is pushed onto the
                            ' stack and the smaller one becomes the current piece. For halves of 9
                            ' and 12 nodes, the 9 is copied into loop_nodes and the 12 is saved.
                            If (i_loop > 6 And i_bound > 6) Then

                                ' keep the larger loop for later division

                                i_new_nodes_bounds = i_new_nodes_bounds + 1

                                ' The offset table grows by a third, or by twice the needed count
                                ' if that is still short. From 2000 it becomes CInt(2000 + 666.67)
                                ' = 2667. ReDim Preserve keeps offsets already stored.
                                If (i_new_nodes_bounds > i_new_nodes_bounds_max) Then
                                    i_new_nodes_bounds_max = CInt(i_new_nodes_bounds_max + i_new_nodes_bounds_max / 3)
                                    If (i_new_nodes_bounds_max < i_new_nodes_bounds) Then i_new_nodes_bounds_max = i_new_nodes_bounds_max + 2 * i_new_nodes_bounds
                                    ReDim Preserve loop_bounds(i_new_nodes_bounds_max + 2)
                                End If

                                ' The new saved loop starts where the previous one ended, as
                                ' recorded in loop_bounds.
                                index = loop_bounds(i_new_nodes_bounds)
                                ' then we prepare the small areas.
                                If (i_loop < i_bound) Then
                                    i_loop_nodes = i_loop
                                    For i_loop_node = 1 To i_loop
                                        loop_nodes(i_loop_node) = new_nodes_loop_row(i_loop_node)
                                    Next i_loop_node
                                    ' One past the end of the saved half. It becomes the start
                                    ' offset of the next push.
                                    i_new_nodes = index + i_bound
                                Else
                                    i_loop_nodes = i_bound
                                    For i_loop_node = 1 To i_bound
                                        loop_nodes(i_loop_node) = new_nodes_bounds_row(i_loop_node)
                                    Next i_loop_node
                                    i_new_nodes = index + i_loop

                                End If
                                ' Same growth rule as the offset table, applied to the node stack.
                                ' i_new_nodes is one past the last slot written, so capacity
                                ' i_new_nodes_max + 1 covers it.
                                If (i_new_nodes > i_new_nodes_max) Then
                                    i_new_nodes_max = CInt(i_new_nodes_max + i_new_nodes_max / 3)
                                    If (i_new_nodes_max < i_new_nodes) Then
                                        i_new_nodes_max = i_new_nodes_max + 2 * i_new_nodes
                                    End If
                                    ReDim Preserve new_nodes_loop_col(i_new_nodes_max + 1)
                                End If

                                ' Stores the larger half contiguously from index. A tie (i_loop =
                                ' i_bound) saves the first half and keeps the second.
                                If (i_loop < i_bound) Then
                                    For i_loop_node = 1 To i_bound
                                        new_nodes_loop_col(index + i_loop_node - 1) = new_nodes_bounds_row(i_loop_node)
                                    Next i_loop_node
                                Else
                                    For i_loop_node = 1 To i_loop
                                        new_nodes_loop_col(index + i_loop_node - 1) = new_nodes_loop_row(i_loop_node)
                                    Next i_loop_node
                                End If

                                ' Example: the first push of a 12-node half writes offsets 1 to 12
                                ' and sets loop_bounds(2) = 13. A second push of 8 nodes then
                                ' writes 13 to 20 and sets loop_bounds(3) = 21.
                                loop_bounds(i_new_nodes_bounds + 1) = i_new_nodes

                            End If

                            ' Only the first half still needs cutting. It becomes the current
                            ' piece and the small second half is meshed at once.
                            If (i_loop > 6 And i_bound <= 6) Then
                                i_loop_nodes = i_loop
                                For i_loop_node = 1 To i_loop
                                    loop_nodes(i_loop_node) = new_nodes_loop_row(i_loop_node)
                                Next i_loop_node

                                If (Not loop_46(num_nodes,
                                                num_nodes_allocated,
                                                nodes,
                                                num_elements,
                                                num_elements_allocated,
                                                elements,
                                                i_bound,
                                                new_nodes_bounds_row, boundloops(loop_index).subregion_name, boundloops(loop_index).ireg,
                                                ret_code)) Then

                                    modQB.messegef(" Unsuccessful return from 'loop_46'\n")

                                    all_loops_divided = False
                                    GoTo nextloop
                                End If

                            End If

                            ' The mirror case: the second half stays current and the small first
                            ' half is meshed now.
                            If (i_bound > 6 And i_loop <= 6) Then

                                i_loop_nodes = i_bound
                                For i_loop_node = 1 To i_bound
                                    loop_nodes(i_loop_node) = new_nodes_bounds_row(i_loop_node)
                                Next i_loop_node

                                If (Not loop_46(num_nodes,
                                                num_nodes_allocated,
                                                nodes,
                                                num_elements,
                                                num_elements_allocated,
                                                elements,
                                                i_loop,
                                                new_nodes_loop_row,
                                                boundloops(loop_index).subregion_name, boundloops(loop_index).ireg,
                                                ret_code)) Then

                                    modQB.messegef(" Unsuccessful return from 'loop_46'\n")

                                    all_loops_divided = False
                                    GoTo nextloop
                                End If

                            End If

                            ' Both halves are small enough to mesh outright. That finishes this
                            ' branch, so control falls through to pop a saved piece. Every other
                            ' case reaches Continue Do and cuts the current piece again.
                            If (i_loop <= 6 And i_bound <= 6) Then
                                If (Not loop_46(num_nodes,
                                                num_nodes_allocated,
                                                nodes,
                                                num_elements,
                                                num_elements_allocated,
                                                elements,
                                                i_loop,
                                                new_nodes_loop_row,
                                                boundloops(loop_index).subregion_name, boundloops(loop_index).ireg,
                                                ret_code)) Then
                                    all_loops_divided = False
                                    GoTo nextloop
                                End If

                                If (Not loop_46(num_nodes,
                                                num_nodes_allocated,
                                                nodes,
                                                num_elements,
                                                num_elements_allocated,
                                                elements,
                                                i_bound,
                                                new_nodes_bounds_row,
                                                boundloops(loop_index).subregion_name, boundloops(loop_index).ireg,
                                                ret_code)) Then
                                    modQB.messegef(" Unsuccessful return from 'loop_46'\n")

                                    all_loops_divided = False
                                    GoTo nextloop
                                End If
                            Else
                                Continue Do
                            End If

                        End If

                        ' With nothing saved, every piece of this boundary loop has been handled.
                        If (Not (i_new_nodes_bounds > 0)) Then Exit Do

                        'Current
                        index = loop_bounds(i_new_nodes_bounds)
                        ' Pops the most recently saved piece. With loop_bounds(2) = 13 and
                        ' loop_bounds(3) = 21 at a depth of 2, offsets 13 to 20 give an 8-node
                        ' piece and the depth drops to 1. Its slots are overwritten by the next
                        ' push.
                        i_new_nodes = loop_bounds(i_new_nodes_bounds + 1) - 1

                        i_loop_nodes = i_new_nodes - index + 1
                        For i_loop_node = 1 To i_loop_nodes
                            loop_nodes(i_loop_node) = new_nodes_loop_col(index + i_loop_node - 1)
                        Next i_loop_node
                        'Before
                        i_new_nodes_bounds = i_new_nodes_bounds - 1

                    Loop

                End If
' Reached only when every piece of this loop was meshed or accepted without a helper failing.
loop_finished:
                loops_divided(loop_index) = True

' Shared exit for success and failure. The work arrays are shrunk to one element to release
' memory, since the next loop reallocates them before use.
nextloop:
                If (UBound(new_nodes_loop_row) > 0) Then ReDim new_nodes_loop_row(0) ' don't need this anymore.
                If (UBound(new_nodes_bounds_row) > 0) Then ReDim new_nodes_bounds_row(0)
                If (UBound(loop_nodes) > 0) Then ReDim loop_nodes(0)
                If (UBound(new_nodes_loop_col) > 0) Then ReDim new_nodes_loop_col(0)
                If (UBound(loop_bounds) > 0) Then ReDim loop_bounds(0)
            Next loop_index

            ' Frees the buffers once more after the last loop. The UBound guards avoid a ReDim
            ' when an array is already at its minimum size.
            If (UBound(new_nodes_loop_row) > 0) Then ReDim new_nodes_loop_row(0)
            If (UBound(new_nodes_bounds_row) > 0) Then ReDim new_nodes_bounds_row(0)
            If (UBound(loop_nodes) > 0) Then ReDim loop_nodes(0)
            If (UBound(new_nodes_loop_col) > 0) Then ReDim new_nodes_loop_col(0)
            If (UBound(loop_bounds) > 0) Then ReDim loop_bounds(0)

            If (Not all_loops_divided) Then
                loop_index = loop_index
            End If
            ' The final ret_code reflects all loops together, so a failure code set by a helper
            ' for one loop is kept even if later loops succeed.
            If (Not all_loops_divided) Then
                ret_code = modDataStructures.Return_Code.MESHING_UNSUCCESSFUL
            Else
                all_loops_divided = Ttrue
                ret_code = modDataStructures.Return_Code.QG_SUCCESS
            End If

            ' The Boolean result and ret_code always agree on success or failure.
            div_area = all_loops_divided
        End If

    End Function

End Module
