''' <summary>
''' Runs a mesh-improvement pass and reports whether the mesh meets its angle criteria. It first
''' counts each node's neighbours while making first-stage corrections. It then judges the mesh with
''' overall_success_of_laplas2, using the larger of two large-angle limits converted to radians. On
''' a pass it returns at once; otherwise it calls reflection2 (only on the final iteration),
''' subdivides and judges again. number_of_neighbors is filled by the first stage, read by
''' reflection2, and cut to a single element before every return.
''' </summary>
Module modLAPLAS2

    Private Const ACTIVATE_REFLECTION = True

    'data structure for keeping node neighbors
    Private Const max_neighbors As Short = 40

    ''' <summary>
    ''' Returns True only when an overall check passes. trouble becomes True when neighbour building
    ''' fails or when the final overall check reports it; after the first overall check it is
    ''' cleared before returning False.
    ''' </summary>
    Public Function laplas2(
        ByRef constant_or_linear As Type_Step,
        ByRef num_entities As Integer,
        ByRef entities() As Type_Entity,
        ByRef iteration As Integer,
        ByRef Max_Iterations As Integer,
        ByRef large_angle_lowest_limit As Double,
        ByRef small_angle_largest_limit As Double,
        ByRef large_angle_lowest_limit_fn As Double,
        ByRef num_nodes As Integer,
        ByRef num_nodes_allocated As Integer,
        ByRef nodes() As Type_Node,
        ByRef num_elements As Integer,
        ByRef num_elements_allocated As Integer,
        ByRef elements() As Type_Element,
        ByRef angle_min As Double,
        ByRef angle_max As Double,
        ByRef trouble As Boolean
    ) As Boolean

        ' These locals are Static, so they persist between calls, but each one is reset or
        ' overwritten here before this function reads it.
        Static success_of_laplas2 As Boolean
        Static success As Boolean
        Static large_angle_min As Double
        Static local_angle_max As Double
        Static local_angle_min As Double
        Static number_of_neighbors() As Integer
        Dim message As String

        success_of_laplas2 = True
        trouble = False

        ReDim number_of_neighbors(0 To 0)
        ' The upper bound num_nodes+1 lets node numbers 1..num_nodes index the array directly; the
        ' first stage stores each node's count of distinct neighbours here.
        ReDim number_of_neighbors(0 To num_nodes + 1)

        ' Fails when any node has more than max_neighbors (40) distinct neighbours. The same call
        ' moves "$"-named subregion or entity nodes that have exactly three neighbours.
        success = modLAPLAS2A.neigbors_and_stage_1_corrections(max_neighbors, large_angle_lowest_limit, large_angle_lowest_limit_fn, num_nodes, nodes, num_elements, elements, number_of_neighbors)
        If (Not success) Then
            message = "Error in neigbors_and_stage_1_corrections()"
            Call modQB.messegef(message)
            success_of_laplas2 = False
            trouble = True
            If UBound(number_of_neighbors) <> 0 Then ReDim number_of_neighbors(0 To 0)
            Return success_of_laplas2
        End If

        ' Takes the larger limit in degrees, then converts it. For example, limits of 150 and 160
        ' give 160 × π / 180 ≈ 2.793 radians.
        If (large_angle_lowest_limit > large_angle_lowest_limit_fn) Then
            large_angle_min = large_angle_lowest_limit
        Else
            large_angle_min = large_angle_lowest_limit_fn
        End If
        large_angle_min = large_angle_min * Math.PI / 180.0

        ' A True trouble outranks the returned value, so it is tested first.
        success_of_laplas2 = modLAPLAS2C.overall_success_of_laplas2(constant_or_linear, num_entities, entities, large_angle_min, small_angle_largest_limit, nodes, num_elements, elements, angle_min, angle_max, trouble)
        If (trouble) Then
            message = "Error after 1-st call of overall_success_of_laplas2()"
            Call modQB.messegef(message)
            success_of_laplas2 = False
            If UBound(number_of_neighbors) > 0 Then ReDim number_of_neighbors(0 To 0)
            ' trouble is reset here, so the caller sees only the False result, unlike the second
            ' check below.
            trouble = False
            Return success_of_laplas2
        End If
        If (success_of_laplas2) Then
            If (UBound(number_of_neighbors) > 0) Then ReDim number_of_neighbors(0 To 0)
            message = " Successful completion of laplas2() after neigbors_and_stage_1_corrections()."
            Call modQB.messegef(message)
            Return True
        Else '/* small regions which could not be treated by the mesher only should be treated with reflection(). */

            message = " In laplas2(): reflection() to be called."
            Call modQB.messegef(message)

            ' Refreshes the local angle extremes. A failure ends the function with False but
            ' leaves trouble untouched.
            If (Not modCAL_ANGLE.calc_angles(
                large_angle_lowest_limit_fn,
                small_angle_largest_limit,
                nodes,
                elements,
                num_elements,
                local_angle_max,
                local_angle_min
            )) Then
                If (UBound(number_of_neighbors) > 0) Then ReDim number_of_neighbors(0 To 0)
                Return False
            End If

            ' Shows the mesh state before reflection and subdivision.
            Call modQB.DisplayInformationByForm(
                num_nodes,
                num_elements,
                nodes,
                elements,
                "LAPLAS 2"
            )

            'Heuristic reflection technique.
            If (iteration = Max_Iterations) Then
                ' Called only on the last iteration, so earlier iterations go straight to
                ' subdivision. Its return value is ignored. It skips nodes with three or fewer
                ' neighbours, using the counts from the first stage.
                Call modLAPLAS2B.reflection2(
                    large_angle_lowest_limit_fn,
                    small_angle_largest_limit,
                    num_nodes,
                    nodes,
                    num_elements,
                    elements,
                    number_of_neighbors
                )

                Call modQB.DisplayInformationByForm(
                    num_nodes,
                    num_elements,
                    nodes,
                    elements,
                    "LAPLAS 2 - Reflection"
                )
                ' Angles are recomputed after reflection so that later steps see the moved node
                ' positions.
                If (Not modCAL_ANGLE.calc_angles(
                    large_angle_lowest_limit_fn,
                    small_angle_largest_limit,
                    nodes,
                    elements,
                    num_elements,
                    local_angle_max,
                    local_angle_min
                )) Then
                    If (UBound(number_of_neighbors) > 0) Then ReDim number_of_neighbors(0 To 0)
                    Return False
                End If
            End If
            '/* subdivisions as defined by the heuristic subdivision rule. */
            If (Not modLAST_SD.last_subdivisions(
                                                                    num_nodes,
                                                                    num_nodes_allocated,
                                                                    nodes,
                                                                    num_elements,
                                                                    num_elements_allocated,
                                                                    elements
                                                                   )
                ) Then
                ' A failed subdivision is only reported; the angle check and the second verdict
                ' still run.
                message = "Unsuccessful return from last_subdivisions() to laplas2()."
                Call modQB.messegef(message)
            End If

            Call modQB.DisplayInformationByForm(
                num_nodes,
                num_elements,
                nodes,
                elements,
                "LAPLAS2 - Subdivision"
            )

            If (Not modCAL_ANGLE.calc_angles(
                large_angle_lowest_limit_fn,
                small_angle_largest_limit,
                nodes,
                elements,
                num_elements,
                local_angle_max,
                local_angle_min
            )) Then
                If (UBound(number_of_neighbors) > 0) Then ReDim number_of_neighbors(0 To 0)
                Return False
            End If
            ' The second verdict uses the same radian limit as the first and overwrites angle_min
            ' and angle_max.
            success_of_laplas2 = modLAPLAS2C.overall_success_of_laplas2(
                constant_or_linear,
                num_entities,
                entities,
                large_angle_min,
                small_angle_largest_limit,
                nodes,
                num_elements,
                elements,
                angle_min,
                angle_max,
                trouble
            )
            ' Unlike the first check, trouble is left True for the caller.
            If (trouble) Then
                success_of_laplas2 = False
                If (UBound(number_of_neighbors) > 0) Then ReDim number_of_neighbors(0 To 0)
                Return success_of_laplas2
            End If
            ' A False result here means the mesh still fails after reflection and subdivision,
            ' without a hard error.
            If (UBound(number_of_neighbors) > 0) Then ReDim number_of_neighbors(0 To 0)
            Return success_of_laplas2
        End If

    End Function

End Module
