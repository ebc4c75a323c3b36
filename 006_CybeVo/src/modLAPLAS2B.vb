Module modLAPLAS2B

    Public large_angle_lowest_limit_fn_local As Double

    ''' <summary>
    ''' For each element corner whose angle exceeds the limit, the corner node is moved by
    ''' node_symmetrical_reflection. Sweeps repeat until a sweep moves nothing or 5 sweeps have
    ''' moved nodes. The limit is then lowered by 1° at most 5 times. Returns False only if
    ''' calc_angles fails.
    ''' </summary>
    Public Function reflection2(
        ByRef large_angle_lowest_limit_fn As Double,
        ByRef small_angle_largest_limit As Double,
        ByRef num_nodes As Integer,
        ByRef nodes() As Type_Node,
        ByRef num_elements As Integer,
        ByRef elements() As Type_Element,
        ByRef number_of_neighbors() As Integer
    ) As Boolean

        Static reflection2_success As Boolean
        Static large_angle_lowest_limit_test As Double
        Static angle_90_degree As Double
        Static corrections_for_max_angle_to_limit As Integer
        Static large_angle_limit As Double
        Static total_corrections2 As Integer
        Static condition_for_node_reflection As Boolean
        Static e As Integer ' Index of the evaluated element.
        Static i As Integer ' Index to code the nodes of a model-point.
        Static j As Integer ' Index to code the nodes of a model-point.
        Static k As Integer ' Index to code the nodes of a model-point.
        Static m As Integer ' Index to code the nodes of a model-point.
        Static angle_max_local As Double
        Static angle_min_local As Double

        reflection2_success = True

        ' Keeps the entry value because the parameter itself is lowered in the outer loop. For
        ' example, a start of 160 ends at 155 at most.
        large_angle_lowest_limit_test = large_angle_lowest_limit_fn
        angle_90_degree = 2.0 * Math.Atan(1.0)
        corrections_for_max_angle_to_limit = 0

        Do
            ' Publishes the limit for the current outer pass at module level.
            large_angle_lowest_limit_fn_local = large_angle_lowest_limit_fn

            'the largest angle allowed in an element, in radians.
            large_angle_limit = large_angle_lowest_limit_fn * Math.PI / 180.0
            total_corrections2 = 0
            Do
                condition_for_node_reflection = False
                Dim d_angle As Double
                Dim largest_angle As Double

                'Find out if the angle at a model-point is larger than large_angle_limit. If yes then move the point according to the node_symmetrical_reflection() 
                'routine below.
                For e = 1 To num_elements
                    ' Each corner is tested against its two edge-adjacent corners, for example
                    ' node1 between node2 and node4. The diagonal corner is never used.
                    i = elements(e).node1
                    j = elements(e).node2
                    k = elements(e).node3
                    m = elements(e).node4

                    d_angle = modD_ANGLE.d_angle(
                        nodes(i).x, nodes(i).y,
                        nodes(j).x, nodes(j).y,
                        nodes(m).x, nodes(m).y
                    )
                    largest_angle = d_angle
                    Dim limit_11 As Boolean = (largest_angle > large_angle_limit)
                    ' Only subregion nodes with more than three neighbors are moved. The counts
                    ' come from stage 1 and are not recomputed, because moving nodes does not
                    ' change connectivity. Corners tested later see positions already moved in
                    ' this sweep.
                    If ((limit_11) And (nodes(i).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And (number_of_neighbors(i) > 3)) Then
                        node_symmetrical_reflection(
                            large_angle_lowest_limit_fn,
                            largest_angle,
                            nodes,
                            i, j, m
                        )
                        condition_for_node_reflection = True
                    End If
                    d_angle = modD_ANGLE.d_angle(
                        nodes(j).x, nodes(j).y,
                        nodes(k).x, nodes(k).y,
                        nodes(i).x, nodes(i).y
                    )
                    largest_angle = d_angle
                    limit_11 = (largest_angle > large_angle_limit)
                    If ((limit_11) And (nodes(j).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And (number_of_neighbors(j) > 3)) Then
                        node_symmetrical_reflection(
                            large_angle_lowest_limit_fn,
                            largest_angle,
                            nodes,
                            j, k, i
                        )
                        condition_for_node_reflection = True
                    End If

                    d_angle = modD_ANGLE.d_angle(
                        nodes(k).x, nodes(k).y,
                        nodes(m).x, nodes(m).y,
                        nodes(j).x, nodes(j).y
                    )
                    largest_angle = d_angle
                    limit_11 = (largest_angle > large_angle_limit)
                    If ((limit_11) And (nodes(k).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And (number_of_neighbors(k) > 3)) Then
                        node_symmetrical_reflection(
                            large_angle_lowest_limit_fn,
                            largest_angle,
                            nodes,
                            k, m, j
                        )
                        condition_for_node_reflection = True
                    End If
                    d_angle = modD_ANGLE.d_angle(
                        nodes(m).x, nodes(m).y,
                        nodes(i).x, nodes(i).y,
                        nodes(k).x, nodes(k).y
                    )
                    largest_angle = d_angle
                    limit_11 = (largest_angle > large_angle_limit)
                    If ((limit_11) And (nodes(m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And (number_of_neighbors(m) > 3)) Then
                        node_symmetrical_reflection(
                            large_angle_lowest_limit_fn,
                            largest_angle,
                            nodes,
                            m, i, k
                        )
                        condition_for_node_reflection = True
                    End If
                Next

                ' Counts sweeps that moved at least one node, not individual moves.
                If (condition_for_node_reflection) Then total_corrections2 = total_corrections2 + 1

                ' Refreshes angle_max_local for the limit test below. A failure aborts the whole
                ' reflection with False.
                Dim dum_bool = modCAL_ANGLE.calc_angles(
                    large_angle_lowest_limit_fn,
                    small_angle_largest_limit,
                    nodes,
                    elements,
                    num_elements,
                    angle_max_local,
                    angle_min_local
                )
                If (Not dum_bool) Then
                    Return False
                End If

                'The EVIL GOTO!
                If (total_corrections2 <= 0) Then GoTo L_skip_01
                ' Keeps sweeping while the last sweep moved something and fewer than 5 sweeps have
                ' moved nodes. A first sweep with no moves jumps straight to the limit test.
                If ((total_corrections2 < 5) And (condition_for_node_reflection)) Then
                    condition_for_node_reflection = False
                    Continue Do
                Else
                    Exit Do
                End If
            Loop

L_skip_01:
            'While the largest angle of the mesh is larger than the original limit, reduce the limit by one
            'degree and repeat (at most 5 times).
            Dim too_large_in_degrees = (angle_max_local * 180.0 / Math.PI)
            ' The mesh maximum is converted from radians, for example 2.82 rad ≈ 161.6°. It is
            ' compared with the entry limit, not with the lowered one.
            If ((too_large_in_degrees > large_angle_lowest_limit_test) And (corrections_for_max_angle_to_limit < 5)) Then

                ' The parameter is ByRef, so the lowered limit reaches the caller.
                large_angle_lowest_limit_fn = large_angle_lowest_limit_fn - 1.0
                corrections_for_max_angle_to_limit = corrections_for_max_angle_to_limit + 1
                Continue Do
            End If
            Exit Do
        Loop

        Return reflection2_success

    End Function

    ''' <summary>
    ''' Moves node na to a point on line nb-nc at distance f from nb, then offsets it perpendicular
    ''' to that line by l = f·tan(df). If na is marked must_not_be_moved, the point is computed but
    ''' not applied.
    ''' </summary>
    Private Sub node_symmetrical_reflection(
        ByRef large_angle_lowest_limit_fn As Double,
        ByRef angle As Double,
        ByRef nodes() As Type_Node,
        ByRef na As Integer,
        ByRef nb As Integer,
        ByRef nc As Integer
    )

        Dim a, b As Double ' Coordinate differences (intermediate storage).
        Static c, d, f, g As Double ' Lengths of triangle sides (intermediate storage).
        Static ao, bo As Double ' The x- and y-coordinates of node A.
        Static ix As Double ' The x-coordinate of the intersection.
        Static iy As Double ' The y-coordinate of the intersection.
        Static theta As Double ' The angle at node A in radians.
        Static cos_theta As Double ' The cosine of the angle theta.
        Static node1_moved_x_new As Double ' x-value of node B.
        Static node1_moved_y_new As Double ' y-value of node B.
        Static l As Double ' Length of the displacement of the node from the intersection.
        Static df As Double ' This low limit (in radians) of the aparent symmetrical reflection angle of the node insertion.
        Static aparent_symmetrical_reflection_angle As Double ' The angle of the reflection that the proposed new node creates with its neighbors.
        Static new_node_angle_old_node As Double ' angle made by the line from node B to the intersection and the Ox axis.
        Static angle_num_pi As Double ' angle of 180 degrees in radians.
        Static xc_new As Double ' New x-coordinate of node A.
        Static yc_new As Double ' New y-coordinate of node A.

        angle_num_pi = 2.0 * Math.Asin(1.0)

        ao = nodes(na).x
        bo = nodes(na).y
        node1_moved_x_new = nodes(nb).x
        node1_moved_y_new = nodes(nb).y
        theta = modD_ANGLE.d_angle(
            nodes(nb).x, nodes(nb).y,
            nodes(na).x, nodes(na).y,
            nodes(nc).x, nodes(nc).y
        )
        cos_theta = Math.Cos(theta)
        a = nodes(nc).y - nodes(nb).y
        b = nodes(nc).x - nodes(nb).x
        d = Hypot(a, b)
        b = bo - nodes(nb).y
        a = ao - nodes(nb).x
        c = Hypot(b, a)
        ' g = f/d is f as a fraction of the nb-to-nc length. For example, c = 2, theta = 60° and d
        ' = 4 give f = 1 and g = 0.25. If nb and nc coincide, d = 0 makes g infinite or NaN.
        f = c * cos_theta
        g = f / d

        'Find out the crossing point of the line from node B to node C with the projection of node A. 
        ix = nodes(nb).x + g * (nodes(nc).x - nodes(nb).x)
        iy = nodes(nb).y + g * (nodes(nc).y - nodes(nb).y)

        '/* Notice that the following assignments are a hack which should be refined in the future. */
        OB____ = f
        OC____ = d - f

        'find out df by this low limit angle by fmin()
        df = modFMIN.fmin(
            1.0e-6,
            Math.PI / 4.0,
            1.0e-12
        )

        'The aparent_symmetrical_reflection_angle is the angle of the reflection that the proposed new node creates with its neighbors. This angle should be
        'less than 180 degrees minus the large_angle_lowest_limit_fn.
        aparent_symmetrical_reflection_angle = Math.PI - (large_angle_lowest_limit_fn * Math.PI / 180.0) - df
        'length of the displacement orthogonal to the line from node B to the intersection.
        l = f * Math.Tan(df)

        ' The +π/2 offset turns counter-clockwise from the direction nb→(ix, iy). If the
        ' intersection equals nb, Atan2(0, 0) is 0 and l is 0, so na lands on nb.
        new_node_angle_old_node = Math.Atan2(
            iy - node1_moved_y_new,
            ix - node1_moved_x_new
        )
        xc_new = ix + l * Math.Cos(new_node_angle_old_node + (Math.PI / 2.0))
        yc_new = iy + l * Math.Sin(new_node_angle_old_node + (Math.PI / 2.0))

        ' Nodes marked must_not_be_moved keep their position, but the caller still counts them as
        ' corrected.
        If (nodes(na).must_not_be_moved = False) Then
            nodes(na).x = xc_new
            nodes(na).y = yc_new 'disp_nodes()
        End If

    End Sub

End Module
