' Places mesh nodes along a boundary made of line and arc entities. It first puts one node at each
' entity endpoint whose point name starts with "P", then adds graded runs of interior nodes along
' each entity. bound_n1 works in passes over shared local arrays: it measures each entity and
' picks a uniform step from its step size or segment count, gives each endpoint the smallest
' uniform step of the entities meeting there (or step_size and step_size*ratio for a graded
' entity), and then builds a list of distances in which the step grows with position.
' gen_nodes_on_lin and gen_nodes_on_arc turn those distances into coordinates, appending to nodes
' and to the entity's own node list, which bound_n1 then reorders to run from start point to end
' point. A failed reallocation or a run longer than 600 steps returns False through the same
' clean-up that shrinks the working arrays.
Option Strict Off
Option Explicit On

Module modBOUND_N1
    Const Ttrue As Boolean = True
    ''' <summary>
    ''' Used to unwrap arc end angles by one full turn, so that the sweep follows the arc's
    ''' direction.
    ''' </summary>
    Public Const pi As Double = 3.141592653589793
    ''' <summary>
    ''' Inputs are 1-based arrays: points and points1 indexed 1..num_points, entities and entities1
    ''' indexed 1..num_entities, with each entity's endpoints given as point indices in entities1.
    ''' Nodes are written from index 1, because the count starts at 0. Whenever the count passes
    ''' num_nodes_allocated, nodes and num_nodes_allocated go to reallocate_nodes. num_nodes_ret is
    ''' set only on success, and bound_n1 returns False on the first failure.
    ''' </summary>
    Public Function bound_n1(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_nodes_ret As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node) As Boolean
        Dim num_nodes As Integer
        Dim steps_in_entity As Integer, i_entity As Integer, i_start_pt As Integer, temp As Integer, i_node As Integer, i_node2 As Integer, i_node3 As Integer, i_node4 As Integer
        Dim start_pt_X As Double, start_pt_Y As Double, end_pt_X As Double, end_pt_Y As Double, center_X As Double, center_Y As Double, angle As Double, middle_angle As Double
        Dim steps_in_entity_not_condensed() As Double, condensed_steps_in_start_pt() As Double, condensed_steps_in_end_pt() As Double
        Dim condensed_steps_at_pt1_Array() As Double, condensed_steps_in_start_pt1_Array() As Double, condensed_steps_in_end_pt1_Array() As Double
        Dim entity_length1_Array() As Double, start_angle1_Array() As Double, end_angle1_Array() As Double, radius1_Array() As Double
        Dim x_cur() As Double
        ' Every working array gets a valid bound before any early exit, so the UBound checks in
        ' clean_up never meet an array that was never dimensioned.
        ReDim steps_in_entity_not_condensed(0)
        ReDim condensed_steps_at_pt1_Array(0), condensed_steps_in_start_pt1_Array(0), condensed_steps_in_end_pt1_Array(0), entity_length1_Array(0)
        ReDim start_angle1_Array(0), end_angle1_Array(0), radius1_Array(0)
        Dim step_min As Double, step_max As Double
        Dim step_base As Double, step_range As Double, x_base As Double, step_min_is_from_start_pt As Boolean, x_range As Double, entity_length As Double
        Dim mid_pt_X As Double, mid_pt_Y As Double
        ReDim x_cur(0)
        '
        Dim i_point As Integer
        ' Clears the per-point marks before the entity endpoints are flagged below.
        For i_point = 1 To num_points
            points1(i_point).i_ppoint = 0
        Next i_point

        ' Flags every point used as a start or end of some entity with 2000000000. This mark
        ' cannot be mistaken for a node index in the next loop, and points used by no entity keep
        ' 0.
        For i_entity = 1 To num_entities
            points1(entities1(i_entity).i_start_point).i_ppoint = 2000000000
            points1(entities1(i_entity).i_end_point).i_ppoint = 2000000000
        Next i_entity
        '
        ' make list of all "point" nodes.
        '
        num_nodes = 0
        For i_point = 1 To num_points
            ' A point gets a node only if its name begins with "P" and it was flagged as an entity
            ' endpoint. Its i_ppoint then holds the new node's index. Every other point, including
            ' an endpoint with another name, is reset to 0.
            If (Left(New String(points(i_point).name), 1) = "P" And points1(i_point).i_ppoint = 2000000000) Then
                num_nodes = num_nodes + 1
                ' Grows storage before the new index is written, so nodes(num_nodes) is valid on
                ' the following lines.
                If num_nodes > num_nodes_allocated Then
                    If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                        bound_n1 = False
                        GoTo clean_up
                    End If
                End If
                points1(i_point).i_ppoint = num_nodes
                nodes(num_nodes).x = points(i_point).x
                nodes(num_nodes).y = points(i_point).y
                nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
                StrCpy(nodes(num_nodes).name, points(i_point).name)
            Else
                points1(i_point).i_ppoint = 0
            End If
        Next i_point
        ' These per-entity arrays are sized num_entities+1 and used from index 1, so index 0 stays
        ' unused.
        ReDim steps_in_entity_not_condensed(num_entities + 1)
        ReDim entity_length1_Array(num_entities + 1)
        ReDim radius1_Array(num_entities + 1)
        ReDim start_angle1_Array(num_entities + 1)
        ReDim end_angle1_Array(num_entities + 1)
        '
        ' first cycle through entities and determine the steps required within each entity
        '
        ReDim condensed_steps_in_start_pt(num_entities + 1)
        ReDim condensed_steps_in_end_pt(num_entities + 1)
        For i_entity = 1 To num_entities

            '  first get entity LINE data:
            start_pt_X = points(entities1(i_entity).i_start_point).x
            ' The start and end coordinates are read through the point indices stored in
            ' entities1, so both passes see the same geometry.
            start_pt_Y = points(entities1(i_entity).i_start_point).y
            end_pt_X = points(entities1(i_entity).i_end_point).x
            end_pt_Y = points(entities1(i_entity).i_end_point).y

            Select Case entities(i_entity).Entity_Type

                Case Enum_Entity_Type.LINE_ENTITY

                    ' A line's length is the straight distance between its endpoint coordinates.
                    entity_length1_Array(i_entity) = Hypot(end_pt_X - start_pt_X, end_pt_Y - start_pt_Y)
                    Select Case entities(i_entity).Step_Definition
                        Case Enum_Step_Definition.STEP_DEFINED

                            '  first get step size if it is defined:
                            If entity_length1_Array(i_entity) / entities(i_entity).step_size <= 1 Then
                                steps_in_entity = 1
                            Else
                                steps_in_entity = CInt(0.999 * entity_length1_Array(i_entity) / entities(i_entity).step_size)
                                steps_in_entity = steps_in_entity + 1
                            End If

                            '    we want an even number of steps (and >=1) so we can easily define the middle node for bilinear blending:
                            If steps_in_entity <> 1 Then
                                If Int(steps_in_entity / 2) <> steps_in_entity / 2 Then
                                    steps_in_entity = steps_in_entity + 1
                                End If
                                If steps_in_entity < 1 Then
                                    steps_in_entity = 1
                                End If
                            End If
                            ' The entity's uniform step is its length divided by the final count.
                            ' With length 10 and 4 steps it is 2.5. This value is compared with
                            ' endpoint steps in every later pass.
                            steps_in_entity_not_condensed(i_entity) = entity_length1_Array(i_entity) / steps_in_entity

                            '  check if ratio is different from 1 (uniform); this will affect average stepping in start and end points:
                            If entities(i_entity).ratio <> 0 AndAlso entities(i_entity).ratio <> 1 AndAlso entities(i_entity).ratio <> -1 Then
                                condensed_steps_in_start_pt(i_entity) = entities(i_entity).step_size
                                condensed_steps_in_end_pt(i_entity) = entities(i_entity).step_size * entities(i_entity).ratio
                            Else
                                condensed_steps_in_start_pt(i_entity) = steps_in_entity_not_condensed(i_entity)
                                condensed_steps_in_end_pt(i_entity) = steps_in_entity_not_condensed(i_entity)
                            End If

                        Case Enum_Step_Definition.SEGMENTS_DEFINED

                            ' With a segment count, the user's count is used directly. It is then
                            ' rounded up to even, and a count below 1 is raised to 1.
                            steps_in_entity = entities(i_entity).num_segments

                            '    we want an even number of steps (and >1) so we can easily define the middle node for bilinear blending:
                            If Int(steps_in_entity / 2) <> steps_in_entity / 2 Then
                                steps_in_entity = steps_in_entity + 1
                            End If
                            If steps_in_entity < 1 Then
                                steps_in_entity = 1
                            End If
                            steps_in_entity_not_condensed(i_entity) = entity_length1_Array(i_entity) / steps_in_entity

                    End Select

                ' Arcs share one branch. The direction comes only from the entity type, when the
                ' angles are unwrapped.
                Case Enum_Entity_Type.CCWA_ENTITY, Enum_Entity_Type.CWA_ENTITY

                    ' get center, radius and angle data:
                    radius1_Array(i_entity) = Hypot(start_pt_Y - entities1(i_entity).Yc, start_pt_X - entities1(i_entity).Xc)
                    start_angle1_Array(i_entity) = Atan2(start_pt_Y - entities1(i_entity).Yc, start_pt_X - entities1(i_entity).Xc)
                    end_angle1_Array(i_entity) = Atan2(end_pt_Y - entities1(i_entity).Yc, end_pt_X - entities1(i_entity).Xc)
                    ' A counter-clockwise arc needs end > start and a clockwise arc needs end <
                    ' start, so the end angle is shifted by 2*pi when it is on the wrong side. For
                    ' example, CCW from 2.967 to -2.967 rad becomes 2.967 to 3.316, a sweep of
                    ' about 0.349 rad. Equal angles are left alone and give zero sweep.
                    If entities(i_entity).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Then
                        If end_angle1_Array(i_entity) < start_angle1_Array(i_entity) Then
                            end_angle1_Array(i_entity) = end_angle1_Array(i_entity) + 2 * pi
                        End If
                    Else
                        If end_angle1_Array(i_entity) > start_angle1_Array(i_entity) Then
                            end_angle1_Array(i_entity) = end_angle1_Array(i_entity) - 2 * pi
                        End If
                    End If

                    '  get proposed entity length, for deciding number of steps and stepping allocation:
                    entity_length1_Array(i_entity) = Math.Abs(end_angle1_Array(i_entity) - start_angle1_Array(i_entity)) * radius1_Array(i_entity)

                    Select Case entities(i_entity).Step_Definition
                        Case Enum_Step_Definition.STEP_DEFINED

                            ' Same step-count rule as for lines: 0.999*length/step rounded, plus
                            ' one, or a single step when the arc is shorter than the step.
                            If entity_length1_Array(i_entity) / entities(i_entity).step_size <= 1 Then
                                steps_in_entity = 1
                            Else
                                steps_in_entity = CInt(0.999 * entity_length1_Array(i_entity) / entities(i_entity).step_size)
                                steps_in_entity = steps_in_entity + 1
                            End If

                            '    we want an even number of steps so we can easily define the middle node for bilinear blending:
                            If Int(steps_in_entity / 2) <> steps_in_entity / 2 Then
                                steps_in_entity = steps_in_entity + 1
                            End If
                            If steps_in_entity < 1 Then
                                steps_in_entity = 1
                            End If
                            steps_in_entity_not_condensed(i_entity) = entity_length1_Array(i_entity) / steps_in_entity
                        Case Enum_Step_Definition.SEGMENTS_DEFINED

                            steps_in_entity = entities(i_entity).num_segments

                            '    we want an even number of steps (and >1) so we can easily define the middle node for bilinear blending:
                            If Int(steps_in_entity / 2) <> steps_in_entity / 2 Then
                                steps_in_entity = steps_in_entity + 1
                            End If
                            If steps_in_entity < 1 Then
                                steps_in_entity = 1
                            End If
                            steps_in_entity_not_condensed(i_entity) = entity_length1_Array(i_entity) / steps_in_entity

                    End Select

            End Select
        Next i_entity
        '
        ' second cycle through entities and determine the steps required at each entity end-point:
        '
        ReDim condensed_steps_at_pt1_Array(num_points + 1)

        ' 1.0E+32 stands for "no entity seen yet", so the first entity touching a point always
        ' replaces it.
        For i_point = 1 To num_points
            condensed_steps_at_pt1_Array(i_point) = 1.0E+32
        Next i_point

        ' Each endpoint keeps the smallest uniform step among all entities meeting there. For
        ' example, a point shared by a line with step 2.5 and an arc with step 1.5 gets 1.5, so
        ' both entities start that fine at the shared point.
        For i_entity = 1 To num_entities
            i_start_pt = entities1(i_entity).i_start_point
            If condensed_steps_at_pt1_Array(i_start_pt) > steps_in_entity_not_condensed(i_entity) Then
                condensed_steps_at_pt1_Array(i_start_pt) = steps_in_entity_not_condensed(i_entity)
            End If
            i_start_pt = entities1(i_entity).i_end_point
            If condensed_steps_at_pt1_Array(i_start_pt) > steps_in_entity_not_condensed(i_entity) Then
                condensed_steps_at_pt1_Array(i_start_pt) = steps_in_entity_not_condensed(i_entity)
            End If
        Next i_entity
        '
        ' overwrite with averaged steps_in_entity and ratio:
        '
        For i_entity = 1 To num_entities
            ' Graded entities override the shared minimum at their own endpoints. Because this
            ' loop runs after the minimum pass, a graded entity's values win at a shared point,
            ' and when several graded entities share a point the later one in entity order wins.
            If entities(i_entity).ratio <> 0 AndAlso entities(i_entity).ratio <> 1 AndAlso entities(i_entity).ratio <> -1 Then
                i_point = entities1(i_entity).i_start_point
                condensed_steps_at_pt1_Array(i_point) = entities(i_entity).step_size
                i_point = entities1(i_entity).i_end_point
                condensed_steps_at_pt1_Array(i_point) = entities(i_entity).step_size * entities(i_entity).ratio
            End If
        Next i_entity
        ReDim condensed_steps_in_start_pt1_Array(num_entities + 1)
        ReDim condensed_steps_in_end_pt1_Array(num_entities + 1)
        ' The final end steps for each entity are its own graded values, or else the values stored
        ' for its start and end points.
        For i_entity = 1 To num_entities
            If entities(i_entity).ratio <> 0 AndAlso entities(i_entity).ratio <> 1 AndAlso entities(i_entity).ratio <> -1 Then
                condensed_steps_in_start_pt1_Array(i_entity) = entities(i_entity).step_size
                condensed_steps_in_end_pt1_Array(i_entity) = entities(i_entity).step_size * entities(i_entity).ratio
            Else
                i_point = entities1(i_entity).i_start_point
                condensed_steps_in_start_pt1_Array(i_entity) = condensed_steps_at_pt1_Array(i_point)
                i_point = entities1(i_entity).i_end_point
                condensed_steps_in_end_pt1_Array(i_entity) = condensed_steps_at_pt1_Array(i_point)
            End If
        Next i_entity
        '
        ' now cycle through entities, put nodes in, with appropriate spacing,
        ' so spacing at the entity midpoint matches:
        '
        For i_entity = 1 To num_entities
            '  first get entity LINE data:
            start_pt_X = points(entities1(i_entity).i_start_point).x
            ' Third pass. It recomputes each entity's endpoint coordinates and lays its nodes
            ' using the end steps prepared above.
            start_pt_Y = points(entities1(i_entity).i_start_point).y
            end_pt_X = points(entities1(i_entity).i_end_point).x
            end_pt_Y = points(entities1(i_entity).i_end_point).y

            Select Case entities(i_entity).Entity_Type

                Case Enum_Entity_Type.LINE_ENTITY

                    '  We will put in a pair of nodes on this line, from the left end, by setting
                    '  the first three coordinates for bilinear blending, then setting
                    '  all other coordinates to define a distribution that gives the correct running
                    '  node density (interval-size) near the midpoint (on both sides).
                    '  Setup values for all cases below.

                    '  change so that if steps_in_entity_not_condensed(i_entity) is less than a tol
                    '      away from either condensed_steps_in_start_pt, condensed_steps_in_end_pt then use it

                    If Math.Abs(condensed_steps_in_start_pt1_Array(i_entity) - steps_in_entity_not_condensed(i_entity)) / steps_in_entity_not_condensed(i_entity) < 0.2 Then
                        ' An end step within 20% of the entity's uniform step is snapped to that
                        ' uniform step. For example, uniform 2.0 and an end step of 2.3 differ by
                        ' 0.15 of 2.0, so 2.0 is used. This keeps near-uniform entities from
                        ' getting a slight, pointless grading.
                        condensed_steps_in_start_pt1_Array(i_entity) = steps_in_entity_not_condensed(i_entity)
                    End If
                    If Math.Abs(condensed_steps_in_end_pt1_Array(i_entity) - steps_in_entity_not_condensed(i_entity)) / steps_in_entity_not_condensed(i_entity) < 0.2 Then
                        condensed_steps_in_end_pt1_Array(i_entity) = steps_in_entity_not_condensed(i_entity)
                    End If

                    ' The run is laid from the finer end, so that end's step becomes step_base and
                    ' the coarser end's step sets the growth.
                    If condensed_steps_in_start_pt1_Array(i_entity) < condensed_steps_in_end_pt1_Array(i_entity) Then
                        step_min = condensed_steps_in_start_pt1_Array(i_entity)
                        step_max = condensed_steps_in_end_pt1_Array(i_entity)
                        step_min_is_from_start_pt = Ttrue
                    Else
                        step_min = condensed_steps_in_end_pt1_Array(i_entity)
                        step_max = condensed_steps_in_start_pt1_Array(i_entity)
                        step_min_is_from_start_pt = 0
                    End If
                    step_base = step_min          'VAR equal to step size at the beginning of the line
                    step_range = step_max - step_base
                    ' A range below 1e-14 is treated as exactly zero, giving uniform spacing.
                    If Math.Abs(step_range) < 0.00000000000001 Then step_range = 0
                    x_base = 0
                    ' Each run holds at most 600 positions plus the zero at index 0. The cap
                    ' checks below fail the whole call rather than write past that bound.
                    ReDim x_cur(601)
                    x_cur(0) = 0
                    i_node = 0
                    ' Each new interval is step_base + step_range*(fraction of the length already
                    ' covered), so the step grows linearly with position. For example, with length
                    ' 10, min 1 and max 2, the positions are 1, 2.1, 3.31, and so on, with
                    ' intervals 1, 1.1, 1.21.
                    Do
                        i_node = i_node + 1
                        ' More than 600 positions on one entity aborts with a message and False.
                        ' The nodes already added stay in the nodes array, but num_nodes_ret is
                        ' not updated.
                        If i_node > 600 Then
                            messegef("bound_n1(): increase MAX_NODES_PER_ENTITY in QB.H\n")
                            bound_n1 = False
                            GoTo clean_up
                        End If
                        x_range = step_range * x_base + step_base
                        x_cur(i_node) = x_cur(i_node - 1) + x_range
                        ' The run stops once the newest position is within half of its own last
                        ' interval of the entity's length, or past it. This picks the count whose
                        ' overshoot or shortfall is smallest before rescaling.
                        If (x_cur(i_node) >= entity_length1_Array(i_entity) - (x_cur(i_node) - x_cur(i_node - 1)) / 2 And i_node / 2 * 2 = i_node) Then Exit Do
                        x_base = x_cur(i_node) / entity_length1_Array(i_entity)
                    Loop
                    ' One graded run from the finer end is used when the run is short (10
                    ' positions or fewer) or the uniform step is below 1.2 times the coarser end
                    ' step. Otherwise both ends need steps well below the entity's uniform step,
                    ' and the entity is split at its midpoint and graded from each end toward the
                    ' middle.
                    If i_node <= 10 Or steps_in_entity_not_condensed(i_entity) < 1.2 * step_max Then
                        ' The positions are scaled so the last one lands exactly on the entity's
                        ' length, keeping the grading shape. The final position is the far
                        ' endpoint, which already has its own node, so only positions 1..i_node-1
                        ' become nodes.
                        For i_point = 1 To i_node
                            x_cur(i_point) = x_cur(i_point) * entity_length1_Array(i_entity) / x_cur(i_node)
                        Next i_point
                        If step_min_is_from_start_pt = True Then
                            ' The direction angle from start to end lets gen_nodes_on_lin place
                            ' each node at its distance along the line.
                            angle = Atan2(end_pt_Y - start_pt_Y, end_pt_X - start_pt_X)
                            If Not gen_nodes_on_lin(num_nodes, num_nodes_allocated, nodes, start_pt_X, start_pt_Y, end_pt_X, end_pt_Y, angle, x_cur, i_node, i_entity, entities, entities1) Then
                                bound_n1 = False
                                GoTo clean_up
                            End If
                        Else
                            ' When the finer end is the end point, the run is laid from the end
                            ' point back toward the start. Endpoints and angle are swapped so the
                            ' distances are measured from the end.
                            angle = Atan2(start_pt_Y - end_pt_Y, start_pt_X - end_pt_X)
                            If Not gen_nodes_on_lin(num_nodes, num_nodes_allocated, nodes, end_pt_X, end_pt_Y, start_pt_X, start_pt_Y, angle, x_cur, i_node, i_entity, entities, entities1) Then
                                bound_n1 = False
                                GoTo clean_up
                            End If
                            '  Following lines reverse the nodes on the entity so they run from the start point:
                            For i_point = 1 To (i_node - 1) / 2
                                ' The i_node-1 new nodes were appended end-first, so pairs are
                                ' swapped from the outside in. For example, with i_node=5 the four
                                ' nodes swap 1↔4 and 2↔3.
                                temp = entities1(i_entity).nodes(i_point)
                                entities1(i_entity).nodes(i_point) = entities1(i_entity).nodes(i_node - i_point)
                                entities1(i_entity).nodes(i_node - i_point) = temp
                            Next i_point
                        End If

                        ' i_nodes counts only the interior nodes of the entity. Its endpoints are
                        ' the point nodes made earlier, or none.
                        entities1(i_entity).i_nodes = i_node - 1
                    Else
                        ' Each half is graded separately over half the length, ending at the
                        ' uniform step at the midpoint.
                        entity_length = entity_length1_Array(i_entity) / 2
                        'set midpoint coordinates:

                        mid_pt_X = (start_pt_X + end_pt_X) / 2
                        mid_pt_Y = (start_pt_Y + end_pt_Y) / 2

                        ' ----------------------------------

                        ' get step_size for midpoint: -interpolate between condensed_steps_in_start_pt and 1:

                        step_base = condensed_steps_in_start_pt1_Array(i_entity)     'VAR equal to step size at the beginning of the line
                        ' The step grows from the start-end step toward the uniform step, so the
                        ' spacing on both sides of the midpoint matches the entity's uniform step.
                        step_range = steps_in_entity_not_condensed(i_entity) - step_base
                        If Math.Abs(step_range) < 0.00000000000001 Then step_range = 0
                        x_base = 0

                        x_cur(0) = 0
                        i_node = 0
                        Do
                            i_node = i_node + 1
                            If i_node > 600 Then
                                messegef("bound_n1(): increase MAX_NODES_PER_ENTITY in QB.H\n")
                                bound_n1 = False
                                GoTo clean_up
                            End If
                            x_range = step_range * x_base + step_base
                            x_cur(i_node) = x_cur(i_node - 1) + x_range
                            If (x_cur(i_node) >= entity_length - (x_cur(i_node) - x_cur(i_node - 1)) / 2 And i_node / 2 * 2 = i_node) Then Exit Do
                            x_base = x_cur(i_node) / entity_length
                        Loop

                        ' The positions are rescaled to exactly half the length. The last one is
                        ' the midpoint, which gets its own node below instead of one from
                        ' gen_nodes_on_lin.
                        For i_point = 1 To i_node
                            x_cur(i_point) = x_cur(i_point) * entity_length / x_cur(i_node)
                        Next i_point
                        ' now create mid_pt:
                        angle = Atan2(mid_pt_Y - start_pt_Y, mid_pt_X - start_pt_X)
                        ' These are the nodes from the start point up to, but not including, the
                        ' midpoint. They are appended in start-to-midpoint order, so this half
                        ' needs no reversal.
                        If Not gen_nodes_on_lin(num_nodes, num_nodes_allocated, nodes, start_pt_X, start_pt_Y, mid_pt_X, mid_pt_Y, angle, x_cur, i_node, i_entity, entities, entities1) Then
                            bound_n1 = False
                            GoTo clean_up
                        End If

                        ' i_node2 is the count of first-half nodes, and so also the list slot just
                        ' before the middle node.
                        i_node2 = i_node - 1         'the node right before the middle node
                        'add the middle node
                        num_nodes = num_nodes + 1
                        If num_nodes > num_nodes_allocated Then
                            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                bound_n1 = False
                                GoTo clean_up
                            End If
                        End If
                        ' The middle node is added directly at the geometric midpoint of the line.
                        nodes(num_nodes).x = mid_pt_X
                        nodes(num_nodes).y = mid_pt_Y
                        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
                        StrCpy(nodes(num_nodes).name, entities(i_entity).name)

                        '  first find a place to put the new node, then put it in:

                        i_point = 1
                        ' The middle node goes into the first empty (zero) slot of the entity's
                        ' list, right after the first-half nodes.
                        While (entities1(i_entity).nodes(i_point) <> 0)
                            i_point = i_point + 1
                        End While
                        entities1(i_entity).nodes(i_point) = num_nodes
                        'same thing from the other end

                        ' ----------------------------------

                        ' get step_size for midpoint: -interpolate between condensed_steps_in_end_pt and 1:

                        step_base = condensed_steps_in_end_pt1_Array(i_entity)       'VAR equal to step size at the end of the line
                        ' The second half mirrors the first: the step grows from the end-point
                        ' step toward the uniform step, measured from the end point.
                        step_range = steps_in_entity_not_condensed(i_entity) - step_base
                        If Math.Abs(step_range) < 0.00000000000001 Then step_range = 0
                        x_base = 0

                        x_cur(0) = 0
                        i_node = 0
                        Do
                            i_node = i_node + 1
                            If i_node > 600 Then
                                messegef("bound_n1(): increase MAX_NODES_PER_ENTITY in QB.H\n")
                                bound_n1 = False
                                GoTo clean_up
                            End If
                            x_range = step_range * x_base + step_base
                            x_cur(i_node) = x_cur(i_node - 1) + x_range
                            If (x_cur(i_node) >= entity_length - (x_cur(i_node) - x_cur(i_node - 1)) / 2 And i_node / 2 * 2 = i_node) Then Exit Do
                            x_base = x_cur(i_node) / entity_length
                        Loop

                        For i_point = 1 To i_node
                            x_cur(i_point) = x_cur(i_point) * entity_length / x_cur(i_node)
                        Next i_point

                        ' Nodes from the end point toward the midpoint are appended after the
                        ' middle node in end-to-middle order, so they are reversed below.
                        angle = Atan2(mid_pt_Y - end_pt_Y, mid_pt_X - end_pt_X)
                        If Not gen_nodes_on_lin(num_nodes, num_nodes_allocated, nodes, end_pt_X, end_pt_Y, mid_pt_X, mid_pt_Y, angle, x_cur, i_node, i_entity, entities, entities1) Then
                            bound_n1 = False
                            GoTo clean_up
                        End If

                        ' The total is first half + middle + second half. For example, with
                        ' i_node2=5 and a second run of i_node=6, there are 5 more nodes in slots
                        ' 7..11, so i_node3=11.
                        i_node3 = (i_node - 1) + i_node2 + 1          'the last node on the entity
                        entities1(i_entity).i_nodes = (i_node - 1) + i_node2 + 1

                        'Typical situation below:
                        '           i_node3 - i_node2     = the number of nodes to be reversed
                        '           (i_node3+(i_node2+1))/2 = mid point of two pointers

                        i_node4 = 0          'i_node4 is the alternate pointer that moves in the opposite direction to bring pairs to be flipped
                        ' This reverses only slots i_node2+2..i_node3. In the example above it
                        ' swaps 7↔11 and 8↔10 and leaves 9 in place, so the whole list runs from
                        ' start point to end point.
                        For i_point = i_node2 + 2 To i_node2 + 1 + (i_node3 - (i_node2 + 1)) / 2
                            temp = entities1(i_entity).nodes(i_point)
                            entities1(i_entity).nodes(i_point) = entities1(i_entity).nodes(i_node3 - i_node4)
                            entities1(i_entity).nodes(i_node3 - i_node4) = temp
                            i_node4 = i_node4 + 1
                        Next i_point
                    End If
                    ' The run buffer is dropped after each entity and dimensioned again at 601 by
                    ' the next one.
                    ReDim x_cur(0)


                ' The arc pass follows the line pass step for step. Distances along the arc are
                ' turned into angles by gen_nodes_on_arc, using the unwrapped start and end angles
                ' from the first pass.
                Case Enum_Entity_Type.CCWA_ENTITY, Enum_Entity_Type.CWA_ENTITY

                    '  We will put in a pair of nodes on this arc, from the start end, by setting
                    '  the first three coordinates for bilinear blending, then setting
                    '  all other coordinates to define a distribution that gives the correct running
                    '  node density (interval-size) near the midpoint (on both sides).
                    '  Setup values for all cases below.

                    ' change so that if steps_in_entity_not_condensed(i_entity) is less than a tol
                    '      away from either condensed_steps_in_start_pt, condensed_steps_in_end_pt then use it

                    If Math.Abs(condensed_steps_in_start_pt1_Array(i_entity) - steps_in_entity_not_condensed(i_entity)) / steps_in_entity_not_condensed(i_entity) < 0.2 Then
                        ' Same 20% snap to the uniform step as for lines.
                        condensed_steps_in_start_pt1_Array(i_entity) = steps_in_entity_not_condensed(i_entity)
                    End If
                    If Math.Abs(condensed_steps_in_end_pt1_Array(i_entity) - steps_in_entity_not_condensed(i_entity)) / steps_in_entity_not_condensed(i_entity) < 0.2 Then
                        condensed_steps_in_end_pt1_Array(i_entity) = steps_in_entity_not_condensed(i_entity)
                    End If

                    If condensed_steps_in_start_pt1_Array(i_entity) < condensed_steps_in_end_pt1_Array(i_entity) Then
                        step_min = condensed_steps_in_start_pt1_Array(i_entity)
                        step_max = condensed_steps_in_end_pt1_Array(i_entity)
                        step_min_is_from_start_pt = Ttrue
                    Else
                        step_min = condensed_steps_in_end_pt1_Array(i_entity)
                        step_max = condensed_steps_in_start_pt1_Array(i_entity)
                        step_min_is_from_start_pt = 0
                    End If

                    ' The centre stays fixed for the whole arc. The radius and angles come from
                    ' the first pass.
                    center_X = entities1(i_entity).Xc
                    center_Y = entities1(i_entity).Yc
                    step_base = step_min          'VAR equal to step size at the beginning of the arc
                    step_range = step_max - step_base
                    If Math.Abs(step_range) < 0.00000000000001 Then step_range = 0
                    x_base = 0

                    ReDim x_cur(601)
                    x_cur(0) = 0
                    i_node = 0
                    Do
                        i_node = i_node + 1
                        If i_node > 600 Then
                            messegef("bound_n1(): increase MAX_NODES_PER_ENTITY in QB.H\n")
                            bound_n1 = False
                            GoTo clean_up
                        End If
                        x_range = step_range * x_base + step_base
                        x_cur(i_node) = x_cur(i_node - 1) + x_range
                        ' Same stop rule as for lines: stop once within half of the last interval
                        ' of the arc length.
                        If (x_cur(i_node) >= entity_length1_Array(i_entity) - (x_cur(i_node) - x_cur(i_node - 1)) / 2 And i_node / 2 * 2 = i_node) Then Exit Do
                        x_base = x_cur(i_node) / entity_length1_Array(i_entity)
                    Loop
                    ' Same choice between one graded run and a split at the midpoint as for lines.
                    If i_node <= 10 Or steps_in_entity_not_condensed(i_entity) < 1.2 * step_max Then
                        For i_point = 1 To i_node
                            x_cur(i_point) = x_cur(i_point) * entity_length1_Array(i_entity) / x_cur(i_node)
                        Next i_point

                        If step_min_is_from_start_pt = True Then
                            ' The finer end is the start, so the angle goes from start to end and
                            ' the distances are measured from the start point.
                            If Not gen_nodes_on_arc(num_nodes, num_nodes_allocated, nodes, center_X, center_Y, radius1_Array(i_entity), start_angle1_Array(i_entity), end_angle1_Array(i_entity), entity_length1_Array(i_entity), x_cur, i_node, i_entity, entities, entities1) Then
                                bound_n1 = False
                                GoTo clean_up
                            End If
                        Else
                            ' Passing the end angle as the start makes the distances run from the
                            ' end point back toward the start. The appended nodes are reversed
                            ' below.
                            If Not gen_nodes_on_arc(num_nodes, num_nodes_allocated, nodes, center_X, center_Y, radius1_Array(i_entity), end_angle1_Array(i_entity), start_angle1_Array(i_entity), entity_length1_Array(i_entity), x_cur, i_node, i_entity, entities, entities1) Then
                                bound_n1 = False
                                GoTo clean_up
                            End If
                            '  Following lines reverse the nodes on the entity so they run from the start point:
                            For i_point = 1 To (i_node - 1) / 2
                                temp = entities1(i_entity).nodes(i_point)
                                entities1(i_entity).nodes(i_point) = entities1(i_entity).nodes(i_node - i_point)
                                entities1(i_entity).nodes(i_node - i_point) = temp
                            Next i_point
                        End If

                        ' Only interior nodes are counted, as for lines.
                        entities1(i_entity).i_nodes = i_node - 1
                    Else
                        ' Half the arc length goes with half the sweep, up to middle_angle, so the
                        ' half-length distances map onto the half-sweep angles linearly.
                        entity_length = entity_length1_Array(i_entity) / 2
                        'set midpoint angle:
                        middle_angle = (start_angle1_Array(i_entity) + end_angle1_Array(i_entity)) / 2

                        ' get step_size for midpoint: -interpolate between condensed_steps_in_start_pt and 1:

                        step_base = condensed_steps_in_start_pt1_Array(i_entity)     'VAR equal to step size at the beginning of the arc
                        step_range = steps_in_entity_not_condensed(i_entity) - step_base
                        If Math.Abs(step_range) < 0.00000000000001 Then step_range = 0
                        x_base = 0

                        x_cur(0) = 0
                        i_node = 0
                        Do
                            i_node = i_node + 1
                            If i_node > 600 Then
                                messegef("bound_n1(): increase MAX_NODES_PER_ENTITY in QB.H\n")
                                bound_n1 = False
                                GoTo clean_up
                            End If
                            x_range = step_range * x_base + step_base
                            x_cur(i_node) = x_cur(i_node - 1) + x_range
                            If (x_cur(i_node) >= entity_length - (x_cur(i_node) - x_cur(i_node - 1)) / 2 And i_node / 2 * 2 = i_node) Then Exit Do
                            x_base = x_cur(i_node) / entity_length
                        Loop

                        For i_point = 1 To i_node
                            x_cur(i_point) = x_cur(i_point) * entity_length / x_cur(i_node)
                        Next i_point

                        ' now create mid_pt:
                        If Not gen_nodes_on_arc(num_nodes, num_nodes_allocated, nodes, center_X, center_Y, radius1_Array(i_entity), start_angle1_Array(i_entity), middle_angle, entity_length, x_cur, i_node, i_entity, entities, entities1) Then
                            bound_n1 = False
                            GoTo clean_up
                        End If
                        ' First-half node count, and the slot just before the middle node.
                        i_node2 = i_node - 1         'the node right before the middle node
                        'add the middle node
                        num_nodes = num_nodes + 1
                        If num_nodes > num_nodes_allocated Then
                            If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                                bound_n1 = False
                                GoTo clean_up
                            End If
                        End If
                        ' The middle node is placed on the circle at the mean of the unwrapped
                        ' start and end angles, not at the chord midpoint.
                        nodes(num_nodes).x = center_X + radius1_Array(i_entity) * Math.Cos(middle_angle)
                        nodes(num_nodes).y = center_Y + radius1_Array(i_entity) * Math.Sin(middle_angle)
                        nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
                        StrCpy(nodes(num_nodes).name, entities(i_entity).name)

                        '  first find a place to put the new node, then put it in:
                        i_point = 1
                        ' The middle node is appended at the first zero slot, right after the
                        ' first-half nodes.
                        While (entities1(i_entity).nodes(i_point) <> 0)
                            i_point = i_point + 1
                        End While
                        entities1(i_entity).nodes(i_point) = num_nodes

                        ' get step_size for midpoint: -interpolate between condensed_steps_in_end_pt and 1:

                        step_base = condensed_steps_in_end_pt1_Array(i_entity)       'VAR equal to step size at the end of the arc
                        ' The second half grades from the end-point step toward the uniform step.
                        step_range = steps_in_entity_not_condensed(i_entity) - step_base
                        If Math.Abs(step_range) < 0.00000000000001 Then step_range = 0
                        x_base = 0

                        x_cur(0) = 0
                        i_node = 0
                        Do
                            i_node = i_node + 1
                            If i_node > 600 Then
                                messegef("bound_n1(): increase MAX_NODES_PER_ENTITY in QB.H\n")
                                bound_n1 = False
                                GoTo clean_up
                            End If
                            x_range = step_range * x_base + step_base
                            x_cur(i_node) = x_cur(i_node - 1) + x_range
                            If (x_cur(i_node) >= entity_length - (x_cur(i_node) - x_cur(i_node - 1)) / 2 And i_node / 2 * 2 = i_node) Then Exit Do
                            x_base = x_cur(i_node) / entity_length
                        Loop

                        For i_point = 1 To i_node
                            x_cur(i_point) = x_cur(i_point) * entity_length / x_cur(i_node)
                        Next i_point

                        ' Measured from the end angle toward middle_angle, so these nodes are
                        ' appended end-first and reversed below.
                        If Not gen_nodes_on_arc(num_nodes, num_nodes_allocated, nodes, center_X, center_Y, radius1_Array(i_entity), end_angle1_Array(i_entity), middle_angle, entity_length, x_cur, i_node, i_entity, entities, entities1) Then
                            bound_n1 = False
                            GoTo clean_up
                        End If

                        ' Same bookkeeping and reversal as the split-line case: first half,
                        ' middle, then the reversed second half.
                        i_node3 = (i_node - 1) + i_node2 + 1          'the last node on the entity
                        entities1(i_entity).i_nodes = (i_node - 1) + i_node2 + 1

                        'Typical situation below:
                        '           i_node3 - i_node2     = the number of nodes to be reversed
                        '           (i_node3+(i_node2+1))/2 = mid point of two pointers

                        i_node4 = 0          'i_node4 is the alternate pointer that moves in the opposite direction to bring pairs to be flipped
                        For i_point = i_node2 + 2 To i_node2 + 1 + (i_node3 - (i_node2 + 1)) / 2
                            temp = entities1(i_entity).nodes(i_point)
                            entities1(i_entity).nodes(i_point) = entities1(i_entity).nodes(i_node3 - i_node4)
                            entities1(i_entity).nodes(i_node3 - i_node4) = temp
                            i_node4 = i_node4 + 1
                        Next i_point
                    End If
                    ReDim x_cur(0)
            End Select
        Next i_entity

        ' The node count is returned only here, after every entity has succeeded.
        num_nodes_ret = num_nodes
        bound_n1 = True

' Reached on both success and failure. It shrinks each working array to a single element.
clean_up:
        If UBound(steps_in_entity_not_condensed) > 0 Then
            ReDim steps_in_entity_not_condensed(0)
        End If
        If UBound(condensed_steps_at_pt1_Array) > 0 Then
            ReDim condensed_steps_at_pt1_Array(0)
        End If
        If UBound(condensed_steps_in_start_pt1_Array) > 0 Then
            ReDim condensed_steps_in_start_pt1_Array(0)
        End If
        If UBound(condensed_steps_in_end_pt1_Array) > 0 Then
            ReDim condensed_steps_in_end_pt1_Array(0)
        End If
        If UBound(entity_length1_Array) > 0 Then
            ReDim entity_length1_Array(0)
        End If
        If UBound(start_angle1_Array) > 0 Then
            ReDim start_angle1_Array(0)
        End If
        If UBound(end_angle1_Array) > 0 Then
            ReDim end_angle1_Array(0)
        End If
        If UBound(radius1_Array) > 0 Then
            ReDim radius1_Array(0)
        End If
        If UBound(x_cur) > 0 Then
            ReDim x_cur(0)
        End If
    End Function

    ''' <summary>
    ''' Appends k-1 nodes along a straight segment, each at distance proposed_coord(j) from (Xstart,
    ''' Ystart) in direction angle. The new indices go into entity i's node list after its current
    ''' entries. Xend and Yend are used only when k is 2. On reallocation failure it returns False,
    ''' and any nodes already added stay.
    ''' </summary>
    Function gen_nodes_on_lin(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef Xstart As Double, ByRef Ystart As Double, ByRef Xend As Double, ByRef Yend As Double, ByRef angle As Double, ByRef proposed_coord() As Double, ByRef k As Integer, ByRef i As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1) As Boolean
        Dim j As Integer
        Dim n_start As Integer

        gen_nodes_on_lin = True

        n_start = 0          'right now do from left to right only!
        ' Finds how many entries the entity already has by scanning to the first zero entry
        ' (Nothing on an Integer), so a second call for the same entity continues after the first.
        While (entities1(i).nodes(n_start + 1) <> Nothing)
            n_start = n_start + 1
        End While
        ' Positions 1..k-1 become nodes. Position k is the far end of the run, which already has a
        ' node.
        For j = 1 To (k - 1)
            num_nodes = num_nodes + 1
            If num_nodes > num_nodes_allocated Then
                If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                    Return False
                End If
            End If

            ' With one interior node, it is placed at the exact midpoint of the two given ends.
            If k = 2 Then
                nodes(num_nodes).x = (Xstart + Xend) / 2
                nodes(num_nodes).y = (Ystart + Yend) / 2
            Else
                nodes(num_nodes).x = Xstart + proposed_coord(j) * Math.Cos(angle)
                nodes(num_nodes).y = Ystart + proposed_coord(j) * Math.Sin(angle)
            End If
            nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
            StrCpy(nodes(num_nodes).name, entities(i).name)
            ' The index is recorded in the entity's list right after the entries found above.
            entities1(i).nodes(n_start + j) = num_nodes
        Next j
    End Function
    ''' <summary>
    ''' Works like gen_nodes_on_lin but on a circle. Each distance proposed_coord(j) out of
    ''' entity_length is turned into an angle linearly between start_angle and end_angle, so
    ''' swapping the two angles makes the distances count from the other end.
    ''' </summary>
    Function gen_nodes_on_arc(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef Xc As Double, ByRef Yc As Double, ByRef radius As Double, ByRef start_angle As Double, ByRef end_angle As Double, ByRef entity_length As Double, ByRef proposed_coord() As Double, ByRef k As Integer, ByRef i As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1) As Boolean
        Dim j As Integer, n_start As Integer
        n_start = 0          'right now do from left to right only!
        gen_nodes_on_arc = True
        ' The first zero entry marks where this call's nodes start in the entity's list.
        While (entities1(i).nodes(n_start + 1) <> 0)
            n_start = n_start + 1
        End While
        For j = 1 To k - 1
            num_nodes = num_nodes + 1
            If num_nodes > num_nodes_allocated Then
                If Not reallocate_nodes(nodes, num_nodes_allocated) Then
                    Return False
                End If
            End If

            If k = 2 Then
                ' A single interior node is placed at the mean angle, halfway along the arc.
                nodes(num_nodes).x = Xc + radius * Math.Cos((start_angle + end_angle) / 2)
                nodes(num_nodes).y = Yc + radius * Math.Sin((start_angle + end_angle) / 2)
            Else
                ' For example, start 0, end pi/2 and a distance of half entity_length give angle
                ' pi/4, a point at 45 degrees on the circle of this radius around (Xc, Yc).
                nodes(num_nodes).x = Xc + radius * Math.Cos(start_angle + proposed_coord(j) / entity_length * (end_angle - start_angle))
                nodes(num_nodes).y = Yc + radius * Math.Sin(start_angle + proposed_coord(j) / entity_length * (end_angle - start_angle))
            End If
            nodes(num_nodes).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
            StrCpy(nodes(num_nodes).name, entities(i).name)
            ' The new node's index is stored in entity i's list in the order it was generated.
            entities1(i).nodes(n_start + j) = num_nodes
        Next j
    End Function
End Module
