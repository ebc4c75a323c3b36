''' <summary>
''' Turns named points and line or arc entities into mesh nodes, filling the nodes array and
''' returning the count through num_nodes_ret. It first decides which points become nodes. It then
''' walks each entity and places its interior nodes evenly spaced, graded so that segment lengths
''' grow geometrically, or evenly around an arc. Point nodes come first in the numbering, followed
''' by each entity's interior nodes in entity order. Each entity records its node numbers in
''' entities1(i).nodes and their count in i_nodes, while the nodes array grows through
''' reallocate_nodes whenever the running count passes num_nodes_allocated.
''' </summary>
Module modBound_N0

''' <summary>
''' Returns True with num_nodes_ret set to the number of nodes made, or False as soon as
''' reallocate_nodes fails; in that case num_nodes_ret is left unchanged and the nodes written so
''' far stay in place. Besides nodes, the function rewrites points1(i).i_ppoint, entities1(i).nodes
''' and entities1(i).i_nodes, and for some graded lines entities(i).ratio. Points and entities are
''' indexed from 1.
''' </summary>
Public Function bound_n0(ByRef even_only As Boolean, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, _
                         ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, _
                         ByRef num_nodes_ret As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node) As Boolean
    ' called by: MESHER

    ' arguments:
    '   points
    '   points1
    '   entities
    '   entities1
    '   nodes

    ' purpose:
    '   this function makes nodes from entity definitions (steps and such)

    ' modified from COMBAT BOUND_N function

    Static node_dist(601) As Double
    ' Static storage keeps values between calls. These arrays start with indices 0 to 601 and are
    ' enlarged when a graded line needs more segments.
    Static seg_len(601) As Double
    ' Because every local is Static, all calls share one copy of these variables; each one is set
    ' again before it is read, so only the sizes of node_dist and seg_len carry over from one call
    ' to the next.
    Static i_node As Integer
    Static n_seg As Integer
    Static i As Integer
    Static j As Integer
    Static i_start As Integer
    Static i_end As Integer
    Static length As Double
    Static x_end As Double
    Static x_start As Double
    Static y_start As Double
    Static y_end As Double
    Static radius As Double
    Static ang_start As Double
    Static ang_end As Double
    Static angle As Double
    Static d_ang As Double
    Static success As Boolean
    Static min_seg As Integer
    Static c_sum As Double
    Static c_rat As Double
    Static c_rat2 As Double

    ' even_only = true to create only an even number of segments on all entities
    i_node = 0

    ' min_seg is the fewest segments any entity may get; with even_only it is 2, because a single
    ' segment could never be an even count.
    If even_only = True Then
        min_seg = 2
    Else
        min_seg = 1
    End If

    ' mark all points as having no nodes (i_ppoint = 0)
    For i = 1 To num_points
        points1(i).i_ppoint = 0
    Next

    ' mark start/end points as having nodes
    For i = 1 To num_entities

        ' 2000000000 is a marker, not a node number: it flags every point used as an entity end so
        ' the next loop can tell referenced points from unused ones, and a point shared by several
        ' entities is simply marked again.
        points1(entities1(i).i_start_point).i_ppoint = 2000000000
        points1(entities1(i).i_end_point).i_ppoint = 2000000000

    Next

    ' create point nodes (excluding px and py)
    For i = 1 To num_points

        ' Only points that end some entity and whose name begins with "P" become nodes, and
        ' i_ppoint then holds their node number; every other point is reset to 0, which also
        ' clears the marker on referenced points with other name prefixes.
        If Left$(points(i).name, 1) = "P" And points1(i).i_ppoint = 2000000000 Then

            i_node = i_node + 1

            ' The count is tested before nodes(i_node) is written, and on failure the function
            ' returns False at once without updating num_nodes_ret; the same pattern repeats in
            ' every branch below.
            If i_node > num_nodes_allocated Then

                If reallocate_nodes(nodes, num_nodes_allocated) = False Then

                    success = False
                    Return success

                End If

            End If

            points1(i).i_ppoint = i_node

            nodes(i_node).x = points(i).x
            nodes(i_node).y = points(i).y

            nodes(i_node).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT

            StrCpy(nodes(i_node).name, points(i).name)

        Else

            points1(i).i_ppoint = 0

        End If

    Next

    ' create nodes for all entities
    For i = 1 To num_entities

        ' i_start and i_end are kept for the name-prefix test in the graded branch.
        i_start = entities1(i).i_start_point
        i_end = entities1(i).i_end_point

        x_start = points(entities1(i).i_start_point).x
        y_start = points(entities1(i).i_start_point).y

        x_end = points(entities1(i).i_end_point).x
        y_end = points(entities1(i).i_end_point).y

        Select Case entities(i).Entity_Type

            Case Enum_Entity_Type.LINE_ENTITY

                ' angle is the direction from start to end in radians; the graded branches place
                ' nodes along it with Cos and Sin instead of interpolating x and y.
                length = Hypot(x_end - x_start, y_end - y_start)
                angle = Atan2(y_end - y_start, x_end - x_start)

                ' length defined for estimating # of nodes

                Select Case entities(i).Step_Definition


                    Case Enum_Step_Definition.STEP_DEFINED

                        ' Worked case: length 10 and step 3 give 3.33, so Int(0.999 * 3.33) = 3
                        ' and n_seg = 4, segments of 2.5; with step 2.5 the quotient is exactly 4
                        ' and the 0.999 factor keeps n_seg at 4 rather than 5, so no segment is
                        ' longer than the step size.
                        If length / entities(i).step_size <= min_seg Then

                            n_seg = min_seg

                        Else

                            n_seg = Int(0.999 * length / entities(i).step_size)
                            n_seg = n_seg + 1

                        End If

                        If n_seg < min_seg Then

                            n_seg = min_seg

                        End If

                        If even_only = True Then

                            ' Int(n_seg / 2) * 2 differs from n_seg only when n_seg is odd (5
                            ' gives 4), so odd counts are raised to the next even number.
                            If Int(n_seg / 2) * 2 <> n_seg Then

                                n_seg = n_seg + 1

                            End If

                        End If

                        ' line was divided into two or more segments
                        If n_seg >= 2 Then

                            ' entity has a constant distance between nodes
                            If entities(i).ratio < 0 Or entities(i).num_segments = 0 Then

                                ' entity had constant distance between nodes, calculate # nodes from step size




                                If UBound(entities1(i).nodes) < n_seg Then

                                    ' Grown with Preserve to hold indices 0 to n_seg; this branch
                                    ' fills slots 1 to n_seg - 1 with node numbers and leaves
                                    ' index 0 unused.
                                    ReDim Preserve entities1(i).nodes(0 To n_seg)

                                End If

                                For j = 1 To n_seg - 1

                                    ' reallocate nodes if necessary
                                    i_node = i_node + 1

                                    If i_node > num_nodes_allocated Then

                                        If reallocate_nodes(nodes, num_nodes_allocated) = False Then

                                            success = False
                                            Return success

                                        End If

                                    End If

                                    ' j / n_seg is floating-point division, so node j lies that
                                    ' fraction of the way along the line; j stops at n_seg - 1, so
                                    ' neither end point is created here.
                                    nodes(i_node).x = x_start + j / n_seg * (x_end - x_start)
                                    nodes(i_node).y = y_start + j / n_seg * (y_end - y_start)

                                    nodes(i_node).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY

                                    StrCpy(nodes(i_node).name, entities(i).name)

                                    entities1(i).nodes(j) = i_node

                                Next

                            Else


                                ' entity has a linear progression of clear distances, the number of nodes
                                ' was the number wanted but not more than entity.step_size

                                If Left$(points(i_start).name, 1) = "#" Or _
                                    Left$(points(i_start).name, 1) = "~" Or _
                                    Left$(points(i_start).name, 1) = "$" Or _
                                    Left$(points(i_start).name, 1) = "@" Or _
                                    Left$(points(i_end).name, 1) = "#" Or _
                                    Left$(points(i_end).name, 1) = "~" Or _
                                    Left$(points(i_end).name, 1) = "$" Or _
                                    Left$(points(i_end).name, 1) = "@" Then

                                    ' When either end point's name starts with #, ~, $ or @, the
                                    ' count comes from the step size rather than num_segments,
                                    ' rounded to nearest by CInt (length 10, step 3 gives
                                    ' CInt(3.33) = 3). ratio is then overwritten with 1 so the
                                    ' spacing below is uniform, and that value stays in
                                    ' entities(i) after the call.
                                    n_seg = CInt(length / (0.9999 * entities(i).step_size))

                                    entities(i).ratio = 1.0#

                                Else

                                    n_seg = entities(i).num_segments

                                End If


                                If even_only = True Then

                                    If Int(n_seg / 2) * 2 <> n_seg Then

                                        n_seg = n_seg + 1

                                    End If

                                End If

                                If n_seg < min_seg Then

                                    n_seg = min_seg

                                End If


                                ' c_rat is the growth factor between neighbouring segments, chosen
                                ' so that the last segment divided by the first equals ratio:
                                ' ratio 4 with n_seg 3 gives c_rat = 2.
                                c_rat = pow(entities(i).ratio, 1 / (n_seg - 1))
                                c_sum = c_rat + 1.0#
                                c_rat2 = c_rat - 1.0#

                                ' The loop completes c_sum as 1 + c_rat + ... + c_rat^(n_seg-1) by
                                ' Horner's rule, the total length measured in first-segment units;
                                ' with c_rat 2 and n_seg 3 it goes from 3 to 7.
                                For j = 1 To n_seg - 2
                                    c_sum = c_sum * c_rat + 1.0#
                                Next j


                                ' These arrays only grow; ReDim without Preserve is enough because
                                ' every entry read afterwards is recomputed first.
                                If UBound(node_dist) < n_seg Then
                                    ReDim node_dist(n_seg)
                                    ReDim seg_len(n_seg)
                                End If

                                ' Continuing the example, length 7 divided by c_sum 7 makes the
                                ' first segment 1.
                                seg_len(1) = length / c_sum

                                ' loacation of first node
                                node_dist(1) = 0

                                ' seg_len(j) = (c_rat - 1) * node_dist(j) + seg_len(1) equals
                                ' seg_len(1) * c_rat^(j-1), because node_dist(j) is the sum of the
                                ' first j - 1 segments; in the example the segments are 1, 2 and
                                ' 4, and node_dist(2) and node_dist(3) are 1 and 3.
                                For j = 2 To n_seg

                                    ' calculate distance of node j from node 1
                                    node_dist(j) = node_dist(j - 1) + seg_len(j - 1)

                                    ' calculate length of segment from node j to j - 1
                                    seg_len(j) = c_rat2 * node_dist(j) + seg_len(1)

                                Next

                                ' Nodes are taken from node_dist(2) through node_dist(n_seg),
                                ' giving n_seg - 1 interior positions; node_dist(1) is the start
                                ' point and the end point at full length is never placed. They are
                                ' stored from entities1(i).nodes(1) onward.
                                For j = 2 To n_seg

                                    ' reallocate nodes if necessary
                                    i_node = i_node + 1

                                    If i_node > num_nodes_allocated Then

                                        If reallocate_nodes(nodes, num_nodes_allocated) = False Then

                                            success = False
                                            Return success

                                        End If

                                    End If

                                    nodes(i_node).x = x_start + node_dist(j) * Math.Cos(angle)
                                    nodes(i_node).y = y_start + node_dist(j) * Math.Sin(angle)

                                    nodes(i_node).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY

                                    StrCpy(nodes(i_node).name, entities(i).name)

                                    entities1(i).nodes(j - 1) = i_node

                                Next

                            End If

                        End If

                        ' i_nodes counts interior nodes and is set for every step-defined line,
                        ' including the single-segment case, where it becomes 0.
                        entities1(i).i_nodes = n_seg - 1

                    Case Enum_Step_Definition.SEGMENTS_DEFINED

                        ' Segment-defined lines always use graded spacing with entities(i).ratio;
                        ' a ratio of 1 gives c_rat 1 and c_sum equal to n_seg, so the segments
                        ' come out equal.
                        n_seg = entities(i).num_segments

                        If n_seg < min_seg Then

                            n_seg = min_seg

                        End If

                        If even_only = True Then

                            If Int(n_seg / 2) * 2 <> n_seg Then

                                n_seg = n_seg + 1

                            End If

                        End If

                        ' entity divided into only 1 segment so no nodes
                        If n_seg <> 1 Then

                            ' entity has a linear progression of clear distances, the number of nodes
                            ' was the number wanted but not more than entity.step_size


                            c_rat = pow(entities(i).ratio, 1 / (n_seg - 1))
                            c_sum = c_rat + 1.0#
                            c_rat2 = c_rat - 1.0#

                            For j = 1 To n_seg - 2
                                c_sum = c_sum * c_rat + 1.0#
                            Next j

                            ' As in the step-defined branch, the scratch arrays are only enlarged
                            ' and never shrunk.
                            If UBound(node_dist) < n_seg Then
                                ReDim node_dist(n_seg)
                                ReDim seg_len(n_seg)
                            End If

                            seg_len(1) = length / c_sum

                            ' loacation of first node
                            node_dist(1) = 0

                            For j = 2 To n_seg

                                ' calculate distance of node j from node 1
                                node_dist(j) = node_dist(j - 1) + seg_len(j - 1)

                                ' calculate length of segment from node j to j - 1
                                seg_len(j) = c_rat2 * node_dist(j) + seg_len(1)

                            Next

                            ' Node numbers go to entities1(i).nodes(1) onward, matching the other
                            ' branches.
                            For j = 2 To n_seg

                                ' reallocate nodes if necessary
                                i_node = i_node + 1

                                If i_node > num_nodes_allocated Then

                                    If reallocate_nodes(nodes, num_nodes_allocated) = False Then

                                        success = False
                                        Return success

                                    End If

                                End If

                                nodes(i_node).x = x_start + node_dist(j) * Math.Cos(angle)
                                nodes(i_node).y = y_start + node_dist(j) * Math.Sin(angle)

                                nodes(i_node).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY

                                StrCpy(nodes(i_node).name, entities(i).name)

                                entities1(i).nodes(j - 1) = i_node

                            Next

                        End If

                        ' When n_seg is 1, no nodes are added and i_nodes is 0.
                        entities1(i).i_nodes = n_seg - 1

                End Select


            Case Enum_Entity_Type.CCWA_ENTITY, Enum_Entity_Type.CWA_ENTITY

                ' The radius is measured from the start point only; the end point contributes just
                ' its angle about (Xc, Yc).
                radius = Hypot(y_start - entities1(i).Yc, x_start - entities1(i).Xc)
                ang_start = Atan2(y_start - entities1(i).Yc, x_start - entities1(i).Xc)
                ang_end = Atan2(y_end - entities1(i).Yc, x_end - entities1(i).Xc)

                ' Atan2 returns angles from -pi to pi, so the end angle is shifted by a full turn
                ' when needed to make the sweep run in the arc's direction: a CCW arc from 170 to
                ' -170 degrees becomes 170 to 190, a 20-degree sweep. Equal start and end angles
                ' give zero sweep, not a full circle.
                If entities(i).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Then

                    If ang_end < ang_start Then

                        ang_end = ang_end + 2.0# * Math.PI

                    End If

                Else

                    If ang_end > ang_start Then

                        ang_end = ang_end - 2.0# * Math.PI

                    End If

                End If

                ' length is the arc length (sweep times radius) and feeds the same step test used
                ' for lines.
                length = Math.Abs(ang_end - ang_start) * radius

                Select Case entities(i).Step_Definition

                    Case Enum_Step_Definition.STEP_DEFINED

                        If length / entities(i).step_size <= min_seg Then

                            n_seg = min_seg

                        Else

                            ' Unlike the line case, CInt rounds to nearest here, so the count can
                            ' be one higher: with even_only False, length 10 and step 5.8 give
                            ' CInt(1.72) + 1 = 3 segments, where the line rule gives 2.
                            n_seg = CInt(0.999 * length / entities(i).step_size)
                            n_seg = n_seg + 1

                        End If

                        If n_seg < min_seg Then

                            n_seg = min_seg

                        End If

                        If even_only = True Then

                            If Int(n_seg / 2) * 2 <> n_seg Then

                                n_seg = n_seg + 1

                            End If

                        End If

                        ' d_ang is the sweep divided by n_seg; it is positive for CCW and made
                        ' negative for CW so angles step from ang_start toward ang_end. Arcs
                        ' always space nodes evenly and ignore ratio.
                        d_ang = length / n_seg / radius

                        If entities(i).Entity_Type = Enum_Entity_Type.CWA_ENTITY Then

                            d_ang = d_ang * -1.0#

                        End If

                        For j = 1 To n_seg - 1

                            ' reallocate nodes if necessary
                            i_node = i_node + 1

                            If i_node > num_nodes_allocated Then

                                If reallocate_nodes(nodes, num_nodes_allocated) = False Then

                                    success = False
                                    Return success

                                End If

                            End If

                            ' Node j sits at angle ang_start + j * d_ang on the circle through the
                            ' start point, and j stops at n_seg - 1 so neither end is repeated.
                            nodes(i_node).x = entities1(i).Xc + radius * Math.Cos(ang_start + j * d_ang)
                            nodes(i_node).y = entities1(i).Yc + radius * Math.Sin(ang_start + j * d_ang)

                            nodes(i_node).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY

                            StrCpy(nodes(i_node).name, entities(i).name)

                            entities1(i).nodes(j) = i_node

                        Next

                        entities1(i).i_nodes = n_seg - 1

                    Case Enum_Step_Definition.SEGMENTS_DEFINED

                        ' This works like the step-defined arc, except that the count comes from
                        ' num_segments and is only clamped and evened.
                        n_seg = entities(i).num_segments

                        If n_seg < min_seg Then

                            n_seg = min_seg

                        End If

                        If even_only = True Then

                            If Int(n_seg / 2) * 2 <> n_seg Then

                                n_seg = n_seg + 1

                            End If

                        End If


                        d_ang = length / n_seg / radius

                        If entities(i).Entity_Type = Enum_Entity_Type.CWA_ENTITY Then

                            d_ang = d_ang * -1.0#

                        End If

                        For j = 1 To n_seg - 1

                            ' reallocate nodes if necessary
                            i_node = i_node + 1

                            If i_node > num_nodes_allocated Then

                                If reallocate_nodes(nodes, num_nodes_allocated) = False Then

                                    success = False
                                    Return success

                                End If

                            End If

                            nodes(i_node).x = entities1(i).Xc + radius * Math.Cos(ang_start + j * d_ang)
                            nodes(i_node).y = entities1(i).Yc + radius * Math.Sin(ang_start + j * d_ang)

                            nodes(i_node).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY

                            StrCpy(nodes(i_node).name, entities(i).name)

                            entities1(i).nodes(j) = i_node

                        Next

                        entities1(i).i_nodes = n_seg - 1

                End Select

        End Select

    Next

    ' update node count
    num_nodes_ret = i_node
    ' Reaching this point means every node was stored, so num_nodes_ret now counts the point nodes
    ' plus all interior entity nodes.
    success = True
    Return success

End Function

End Module
