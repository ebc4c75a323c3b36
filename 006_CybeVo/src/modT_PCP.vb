''' <summary>
''' Links point i to entity k_dist_min with a straight connector line, placed according to the
''' common point that pd records for that entity. First a partner for point i is found or made:
''' either an existing non-T point at the same spot, or a new P# copy, and the two are cross-linked
''' through iTP. If the common point lies inside the entity, the entity is split at a new common
''' point, and a T~ point is placed there unless one already sits at that spot. The connector then
''' runs from the common point to the partner. If the common point is the entity's start or end
''' point, the connector runs from the partner to that end, which gets a new T~ twin or has its
''' existing twin updated. Counters and arrays are passed ByRef, so the caller sees the grown model,
''' while module-level fields carry indices between the steps of one call.
''' </summary>
Module modT_PCP
    Private Const COEF_TILDA_STEP = 1.5
    ''' <summary>
    ''' Scratch indices and coordinates shared by the steps of t_point_closely_placed; each call
    ''' assigns every one of them that it reads before reading it.
    ''' </summary>
    Private k_point As Integer
    Private i_tpoint As Integer
    Private i_end As Integer
    Private i_start As Integer
    Private i_common As Integer
    Private i_close As Integer
    Private i_twin_point As Integer
    Private x_common As Double
    Private connector_length As Double
    Private y_common As Double
    ''' <summary>
    ''' Returns True once the connector exists, with its index in k_connector; in the intersection
    ''' case k_dist_min_add also gets the index of the split-off tail entity. Entities are written
    ''' at num_entities + 1 with no ReDim, so the entity arrays must already have room for up to two
    ''' more, while points is enlarged here with ReDim Preserve.
    ''' </summary>
    Public Function t_point_closely_placed(ByRef i_subregion_number As Integer, ByRef pd() As perp_data, ByRef k_dist_min As Integer, ByRef k_dist_min_add As Integer, ByRef k_connector As Integer, ByRef i As Integer, ByRef x As Double, ByRef y As Double, ByRef step_Renamed As Double, ByRef rad As Double, ByRef edge As Double, ByRef num_points As Integer, ByRef i_new_point_hush As Integer, ByRef i_new_point_tilda As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef i_new_boundent As Integer, ByRef i_new_segment As Integer, ByRef i_new_segment_tilda As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean
        Dim tp_name As String
        Dim i_tp As Integer
        ' The target entity's endpoints are read up front, but only the START_POINT_ and
        ' END_POINT_ cases use them.
        i_start = entities1(k_dist_min).i_start_point
        i_end = entities1(k_dist_min).i_end_point
        ' i_close = 0 marks "no partner yet"; point loops start at 1, so index 0 is free to serve
        ' as that marker.
        i_close = 0
        For k_point = 1 To num_points
            ' T points are skipped, so point i is paired with an ordinary point rather than with a
            ' T twin.
            If k_point <> i AndAlso Left(New String(points(k_point).name), 1) <> "T" Then
                Dim e_dist As Double = (points(i).y - points(k_point).y)
                Dim e_length As Double = (points(i).x - points(k_point).x)
                Dim dist = Hypot(e_dist, e_length)
                ' The tolerance is 100*sqrt(DBL_EPSILON), about 1.5e-6 in absolute units; the
                ' first match wins, and both points record each other in iTP.
                If dist < 100 * sqrt(DBL_EPSILON) Then
                    points(k_point).iTP = i
                    points(i).iTP = k_point
                    i_close = k_point
                    Exit For
                End If
            End If
        Next k_point
        ' With no coincident point, a P# copy of point i is made at the same coordinates, keeps
        ' point i's original name and number, and is cross-linked with it; for example, with
        ' i_new_point_hush at 4 the copy is named from counter 5.
        If i_close = 0 Then
            i_new_point_hush = i_new_point_hush + 1
            num_points = num_points + 1
            If UBound(points) < num_points Then ReDim Preserve points(num_points)
            i_close = num_points
            points(i_close).name = ("P#" + AddZerosInString(i_new_point_hush, 6)).ToCharArray()
            StrCpy(points1(i_close).original_name, points1(i).original_name)
            points1(i_close).original_number = points1(i).original_number
            points(i_close).x = points(i).x
            points(i_close).y = points(i).y
            points1(i_close).cd_point = False
            points(i_close).iTP = i
            points(i).iTP = i_close
        End If
        ' common_point says where the connection lands on the entity: strictly inside it, or on
        ' its start or end point.
        Select Case pd(k_dist_min).common_point
            Case commonPoint.INTERSECTION_POINT_
                ' The entity is about to be split, so a segment count would no longer fit either
                ' piece; it becomes a fixed step of pd's e_length over num_segments, for example
                ' 10 over 4 segments gives a step of 2.5.
                If (entities(k_dist_min).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED) Then
                    entities(k_dist_min).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    entities(k_dist_min).step_size = pd(k_dist_min).e_length / entities(k_dist_min).num_segments
                End If
                num_points = num_points + 1
                If UBound(points) < num_points Then ReDim Preserve points(num_points)
                If UBound(points1) < num_points Then ReDim Preserve points1(num_points)
                ' Entities whose second name character is $ or ~ get a P~ common point with its
                ' own counter; all others get a P# point.
                If Mid(New String(entities(k_dist_min).name), 2, 1) = "$" Or Mid(New String(entities(k_dist_min).name), 2, 1) = "~" Then
                    i_new_point_tilda = i_new_point_tilda + 1
                    points(num_points).name = ("P~" + AddZerosInString(i_new_point_tilda, 6)).ToCharArray()
                Else
                    i_new_point_hush = i_new_point_hush + 1
                    points(num_points).name = ("P#" + AddZerosInString(i_new_point_hush, 6)).ToCharArray()
                End If
                points(num_points).x = pd(k_dist_min).Xcommon
                points(num_points).y = pd(k_dist_min).Ycommon
                points1(num_points).cd_point = False
                points1(num_points).original_number = entities1(k_dist_min).original_number
                StrCpy(points1(num_points).original_name, entities1(k_dist_min).original_name)
                ' i_common is the new point at pd's common coordinates, which are cached for the T
                ' point search and creation below.
                i_common = num_points
                x_common = points(i_common).x
                y_common = points(i_common).y
                ' The T point's index and name are prepared as the next free slot, but they are
                ' used only when no T point already sits at the common position.
                i_tpoint = num_points + 1
                tp_name = ("T~" + AddZerosInString(i_tpoint, 6))
                ' An existing T point within about 2.2e-14 of the common point is reused, which
                ' skips creation and jumps straight to the entity split.
                For k_point = 1 To num_points
                    If Left(New String(points(k_point).name), 1) = "T" Then
                        If Hypot((points(k_point).y - y_common), (points(k_point).x - x_common)) < 2.2204460492503102E-14 Then
                            i_tpoint = k_point
                            GoTo UpdateConnectorLine
                        End If
                    End If
                Next k_point
                ' i_tpoint equals this new num_points, so i_tpoint - 1 is i_common, and the writes
                ' below that use i_tpoint - 1 pair the T point with the common point.
                num_points = num_points + 1
                If UBound(points) < num_points Then ReDim Preserve points(num_points)
                StrCpy(points(i_tpoint).name, tp_name)
                StrCpy(points1(i_tpoint).original_name, entities1(k_dist_min).original_name)
                points1(i_tpoint).original_number = entities1(k_dist_min).original_number
                points(i_tpoint).x = x_common
                points(i_tpoint).y = y_common
                points1(i_tpoint).cd_point = False
                points1(i_tpoint).original_number = points1(i_tpoint - 1).original_number
                StrCpy(points1(i_tpoint).original_name, points1(i_tpoint - 1).original_name)
                points(i_tpoint).iTP = i_tpoint - 1
                points(i_tpoint - 1).iTP = i_tpoint
                ' The T point takes point i's radius and step, with the step capped at twice the
                ' connector length; a step of 5 with a connector of 2 becomes 4.
                points(i_tpoint).rad = points(i).rad
                connector_length = Hypot((points(i_close).y - points(i_tpoint).y), (points(i_close).x - points(i_tpoint).x))
                points(i_tpoint).step_Renamed = points(i).step_Renamed
                If points(i_tpoint).step_Renamed > 2 * connector_length Then points(i_tpoint).step_Renamed = 2 * connector_length
                StrCpy(points(i_tpoint).subregion_name, points(i).subregion_name)
' Both paths arrive here with i_common set; from this point on only i_common and i_close are used.
UpdateConnectorLine:
                ' The tail of the split entity becomes a new entity named by the old entity's
                ' class: # or any other marker gives L#, $ gives L$ and ~ gives L~, each with its
                ' own counter, and its index is returned in k_dist_min_add.
                num_entities = num_entities + 1
                k_dist_min_add = num_entities
                If Mid(New String(entities(k_dist_min).name), 2, 1) = "#" Then
                    i_new_boundent = i_new_boundent + 1
                    entities(num_entities).name = ("L#" + AddZerosInString(i_new_boundent, 6)).ToCharArray()
                ElseIf Mid(New String(entities(k_dist_min).name), 2, 1) = "$" Then
                    i_new_segment = i_new_segment + 1
                    entities(num_entities).name = ("L$" + AddZerosInString(i_new_segment, 6)).ToCharArray()
                ElseIf Mid(New String(entities(k_dist_min).name), 2, 1) = "~" Then
                    i_new_segment_tilda = i_new_segment_tilda + 1
                    entities(num_entities).name = ("L~" + AddZerosInString(i_new_segment_tilda, 6)).ToCharArray()
                Else
                    i_new_boundent = i_new_boundent + 1
                    entities(num_entities).name = ("L#" + AddZerosInString(i_new_boundent, 6)).ToCharArray()
                End If
                ' The tail runs from the common point to the original end and copies the
                ' original's step; end_point must be read here, before the original entity is cut
                ' back below.
                entities(num_entities).start_point = points(i_common).name
                entities(num_entities).end_point = entities(k_dist_min).end_point
                entities1(num_entities).i_start_point = i_common
                entities1(num_entities).i_end_point = entities1(k_dist_min).i_end_point
                entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                entities(num_entities).step_size = entities(k_dist_min).step_size
                entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                entities(num_entities).Circle_Definition = Enum_Circle_Definition.NONE
                entities1(num_entities).original_number = entities1(k_dist_min).original_number
                StrCpy(entities1(num_entities).original_name, entities1(k_dist_min).original_name)
                ' A positive ratio on the original becomes 1 on the tail; otherwise the tail keeps
                ' whatever ratio its array slot already held.
                If entities(k_dist_min).ratio > 0 Then
                    entities(num_entities).ratio = 1
                End If
                ' The original entity now ends at the common point, so the two pieces together
                ' cover the old span.
                entities(k_dist_min).end_point = points(i_common).name
                entities1(k_dist_min).i_end_point = i_common
                ' The connector is an L$ line from the common point to the partner i_close,
                ' numbered with the shared segment counter, and its index is returned in
                ' k_connector.
                i_new_segment = i_new_segment + 1
                num_entities = num_entities + 1
                k_connector = num_entities
                entities(num_entities).name = ("L$" + AddZerosInString(i_new_segment, 6)).ToCharArray()
                StrCpy(entities1(num_entities).original_name, points(i).subregion_name)
                StrCpy(entities(num_entities).start_point, points(i_common).name)
                entities1(num_entities).i_start_point = i_common
                StrCpy(entities(num_entities).end_point, points(i_close).name)
                entities1(num_entities).i_end_point = i_close
                entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                entities(num_entities).Circle_Definition = Enum_Circle_Definition.NONE
                entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                entities(num_entities).step_size = step_Renamed
                ' The connector step is capped at half of pd's e_dist plus a tiny margin, then at
                ' point i's step; for example, step 3 with e_dist 4 becomes 2 plus
                ' 10*sqrt(DBL_EPSILON), unless point i's step is smaller.
                If entities(num_entities).step_size > pd(k_dist_min).e_dist / 2 Then entities(num_entities).step_size = pd(k_dist_min).e_dist / 2 + 10 * sqrt(DBL_EPSILON)
                ' The connector is tagged with the subregion number and that subregion's original
                ' name, not with the entity's, so it is attributed to the subregion.
                entities1(num_entities).original_number = i_subregion_number
                StrCpy(entities1(num_entities).original_name, subregions1(i_subregion_number).original_name)
                If entities(num_entities).step_size > points(i).step_Renamed Then entities(num_entities).step_size = points(i).step_Renamed
                entities(num_entities).ratio = 1
            ' The common point is the entity's start point, so no split is needed and the
            ' connector runs from the partner to that start point.
            Case commonPoint.START_POINT_
                i_new_segment = i_new_segment + 1
                num_entities = num_entities + 1
                k_connector = num_entities
                entities(num_entities).name = ("L$" + AddZerosInString(i_new_segment, 6)).ToCharArray()
                StrCpy(entities1(num_entities).original_name, points(i).subregion_name)
                StrCpy(entities(num_entities).start_point, points(i_close).name)
                entities1(num_entities).i_start_point = i_close
                StrCpy(entities(num_entities).end_point, points(i_start).name)
                entities1(num_entities).i_end_point = i_start
                entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                entities(num_entities).Circle_Definition = Enum_Circle_Definition.NONE
                entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                entities(num_entities).step_size = step_Renamed
                entities(num_entities).ratio = 1.0
                ' connector_length bounds the step of the start point's T twin below.
                connector_length = Hypot((points(i_close).y - points(i_start).y), (points(i_close).x - points(i_start).x))
                entities1(num_entities).original_number = i_subregion_number
                StrCpy(entities1(num_entities).original_name, subregions1(i_subregion_number).original_name)
                ' An existing twin is tightened rather than replaced: its step becomes the
                ' smallest of its own, point i's and the connector length, and its radius the
                ' larger of its own and point i's.
                If (points(i_start).iTP <> 0) Then
                    i_tp = points(i_start).iTP
                    If (points(i_tp).step_Renamed > points(i).step_Renamed) Then
                        points(i_tp).step_Renamed = points(i).step_Renamed
                    End If
                    If (points(i_tp).rad < points(i).rad) Then
                        points(i_tp).rad = points(i).rad
                    End If
                    If (points(i_tp).step_Renamed > connector_length) Then
                        points(i_tp).step_Renamed = connector_length
                    End If
                Else
                    ' Otherwise a T~ twin is created at the start point, named from its own index
                    ' and cross-linked through iTP. It takes point i's radius and point i's step,
                    ' with the step capped at the connector length.
                    num_points = num_points + 1
                    If UBound(points) < num_points Then ReDim Preserve points(num_points)
                    If UBound(points1) < num_points Then ReDim Preserve points1(num_points)
                    points(num_points).iTP = i_start
                    points(i_start).iTP = num_points
                    points(num_points).name = ("T~" + AddZerosInString(num_points, 6)).ToCharArray()
                    points(num_points).step_Renamed = points(i).step_Renamed
                    points(num_points).rad = points(i).rad
                    StrCpy(points(num_points).subregion_name, points(i).subregion_name)
                    points(num_points).x = points(i_start).x
                    points(num_points).y = points(i_start).y
                    StrCpy(points1(num_points).original_name, points1(i_start).original_name)
                    points1(num_points).original_number = points1(i_start).original_number
                    If (points(num_points).step_Renamed > connector_length) Then
                        points(num_points).step_Renamed = connector_length
                    End If
                End If
            ' Mirrors the start-point case, with the connector ending at the entity's end point
            ' and the twin logic applied to i_end.
            Case commonPoint.END_POINT_
                i_new_segment = i_new_segment + 1
                num_entities = num_entities + 1
                k_connector = num_entities
                entities(num_entities).name = ("L$" + AddZerosInString(i_new_segment, 6)).ToCharArray()
                StrCpy(entities1(num_entities).original_name, points(i).subregion_name)
                StrCpy(entities(num_entities).start_point, points(i_close).name)
                entities1(num_entities).i_start_point = i_close
                StrCpy(entities(num_entities).end_point, points(i_end).name)
                entities1(num_entities).i_end_point = i_end
                entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                entities(num_entities).Circle_Definition = Enum_Circle_Definition.NONE
                entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                entities(num_entities).step_size = step_Renamed
                entities(num_entities).ratio = 1.0
                connector_length = Hypot((points(i_close).y - points(i_end).y), (points(i_close).x - points(i_end).x))
                entities1(num_entities).original_number = i_subregion_number
                StrCpy(entities1(num_entities).original_name, subregions1(i_subregion_number).original_name)
                If (points(i_end).iTP <> 0) Then
                    i_tp = points(i_end).iTP
                    If (points(i_tp).step_Renamed > points(i).step_Renamed) Then
                        points(i_tp).step_Renamed = points(i).step_Renamed
                    End If
                    If (points(i_tp).rad < points(i).rad) Then
                        points(i_tp).rad = points(i).rad
                    End If
                    If (points(i_tp).step_Renamed > connector_length) Then
                        points(i_tp).step_Renamed = connector_length
                    End If
                Else
                    num_points = num_points + 1
                    If UBound(points) < num_points Then ReDim Preserve points(num_points)
                    If UBound(points1) < num_points Then ReDim Preserve points1(num_points)
                    points(num_points).iTP = i_end
                    points(i_end).iTP = num_points
                    points(num_points).name = ("T~" + AddZerosInString(num_points, 6)).ToCharArray()
                    points(num_points).step_Renamed = points(i).step_Renamed
                    points(num_points).rad = points(i).rad
                    StrCpy(points(num_points).subregion_name, points(i).subregion_name)
                    points(num_points).x = points(i_end).x
                    points(num_points).y = points(i_end).y
                    StrCpy(points1(num_points).original_name, points1(i_end).original_name)
                    points1(num_points).original_number = points1(i_end).original_number
                    If (points(num_points).step_Renamed > connector_length) Then
                        points(num_points).step_Renamed = connector_length
                    End If
                End If
            ' Any other common_point value is reported through messegef and the call fails; the
            ' partner point chosen or created above stays in the arrays, still linked to point i.
            Case Else
                txt = " Error in T_points():\n   pd(%i)=NO_POINT_\n,k_dist_min"
                messegef(txt)
                Return False
        End Select
        Return True
    End Function
End Module
