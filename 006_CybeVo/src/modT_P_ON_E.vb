' Inserts a T point into the entity nearest to it. The entity is split in two at a new "P#" point,
' and the subregion records are then updated. The entity's name decides where the new point goes.
' On "$" or "~" entities it sits exactly at the T. On other entities it sits at the perpendicular
' foot unless that foot is within Dist_T_Min. Either way the old entity is cut short and a new
' line entity runs from the new point to its former end.
Option Strict Off
Option Explicit On
Module modT_P_ON_E
    ''' <summary>
    ''' Scratch state shared by every call; A and B hold the split entity's original start and end
    ''' point indices.
    ''' </summary>
    Dim bln_success As Boolean
    Dim A As Integer, B As Integer
    ''' <summary>
    ''' Adds one point and one entity, growing num_points and num_entities. k_dist_min_add returns
    ''' the new entity's index, and the result is False when update_subregions_on fails.
    ''' </summary>
    Public Function T_point_on_entity(ByRef dist_min As Double, ByRef Dist_T_Min As Double, ByRef i As Integer, ByRef pd() As perp_data, ByRef k_dist_min As Integer, ByRef k_dist_min_add As Integer, ByRef num_points As Integer, ByRef i_new_point_hush As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef i_new_segment As Integer, ByRef i_new_boundent As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef t_subregion_name As String, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean


        bln_success = True
        ' The second character of the entity name selects the branch; "$" and "~" entities are
        ' split exactly at the T location.
        If (Mid(entities(k_dist_min).name, 2, 1) = "$") Or (Mid(entities(k_dist_min).name, 2, 1) = "~") Then
            num_points = num_points + 1
            i_new_point_hush = i_new_point_hush + 1
            ' Arrays are grown only when full, so a spare slot from an earlier call is reused.
            If UBound(points) < num_points Then ReDim Preserve points(num_points)
            If UBound(points1) < num_points Then ReDim Preserve points1(num_points)
            ' The new point name is "P#" followed by the hush counter padded with
            ' AddZerosInString; the counter is shared with the caller, so names stay unique across
            ' calls.
            points(num_points).name = "P#" + AddZerosInString(i_new_point_hush, 6)
            points(i).iTP = num_points
            points(num_points).iTP = i
            ' The new point copies the T's coordinates and is linked to it both ways through iTP.
            points(num_points).x = points(i).x
            points(num_points).y = points(i).y
            StrCpy(points1(num_points).original_name, entities1(k_dist_min).original_name)
            points1(num_points).original_number = entities1(k_dist_min).original_number
            points1(num_points).cd_point = False
            ' Now I need to create another entity
            num_entities = num_entities + 1
            ' "$"/"~" splits take their number from i_new_segment and are named "L$..."; the other
            ' branch uses i_new_boundent and "L#...".
            i_new_segment = i_new_segment + 1
            A = entities1(k_dist_min).i_start_point
            B = entities1(k_dist_min).i_end_point
            ' A segment-count entity becomes step-defined with a step 10% longer than
            ' length/segments. For example, length 10 and 4 segments give 1.1 × 10 / 4 = 2.75. An
            ' entity that already has a step also has it grown by 10%. Both halves then share that
            ' step.
            If entities(k_dist_min).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED Then
                entities(k_dist_min).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                entities(k_dist_min).step_size = 1.1 * pd(k_dist_min).e_length / entities(k_dist_min).num_segments
            Else
                entities(k_dist_min).step_size = entities(k_dist_min).step_size * 1.1
            End If
            entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
            entities(num_entities).step_size = entities(k_dist_min).step_size
            entities(num_entities).name = "L$" + AddZerosInString(i_new_segment, 6)
            StrCpy(entities(num_entities).start_point, points(num_points).name)
            entities1(num_entities).i_start_point = num_points
            ' The old end point name must be copied to the new entity before the old entity's end
            ' is overwritten with the new point below, or the far end would be lost.
            StrCpy(entities(num_entities).end_point, entities(k_dist_min).end_point)
            entities1(num_entities).i_end_point = B
            StrCpy(entities(k_dist_min).end_point, points(num_points).name)
            entities1(k_dist_min).i_end_point = num_points
            StrCpy(entities1(num_entities).original_name, entities1(k_dist_min).original_name)
            entities1(num_entities).original_number = entities1(k_dist_min).original_number
            entities(num_entities).Circle_Definition = Enum_Circle_Definition.NONE
            Dim end_temp_Renamed As String = ""
            StrCpy(entities(num_entities).cd_point, end_temp_Renamed)
            entities1(num_entities).i_cd_point = 0
            entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY
            ' Hands the new entity index back to the caller for the subregion update and for later
            ' placement steps.
            k_dist_min_add = num_entities
            If Not update_subregions_on(t_subregion_name, i, k_dist_min, k_dist_min_add, num_points, points, num_entities, entities, num_subregions, subregions, subregions1) Then
                bln_success = False
            End If
        Else
            'Cross of line
            num_points = num_points + 1
            ' The split point starts at the perpendicular foot on the entity, rather than at the T
            ' itself as in the branch above.
            i_new_point_hush = i_new_point_hush + 1
            ' The points and points1 arrays grow here when full, as in the branch above.
            If UBound(points) < num_points Then
                ReDim Preserve points(num_points)
            End If
            If UBound(points1) < num_points Then ReDim Preserve points1(num_points)
            points(num_points).name = "P#" + AddZerosInString(i_new_point_hush, 6)
            points(num_points).x = pd(k_dist_min).Xcommon
            points(num_points).y = pd(k_dist_min).Ycommon

            ' A foot that falls within 10*sqrt(DBL_EPSILON) of the T is linked to it without
            ' moving.
            If Hypot(points(num_points).y - points(i).y, points(num_points).x - points(i).x) < 10 * sqrt(DBL_EPSILON) Then
                points(num_points).iTP = i
                points(i).iTP = num_points
            End If
            ' Dividing by 1.0 leaves the limit at Dist_T_Min itself. A T closer than that snaps
            ' the new point onto the T's position. A T between Dist_T_Min and 2*Dist_T_Min, the
            ' range the caller accepts, keeps the foot point.
            If dist_min < Dist_T_Min / 1.0# Then
                points(num_points).x = points(i).x
                points(num_points).y = points(i).y
                points(i).iTP = num_points
                points(num_points).iTP = i
            End If

            StrCpy(points1(num_points).original_name, entities1(k_dist_min).original_name)
            points1(num_points).original_number = entities1(k_dist_min).original_number
            points1(num_points).cd_point = False
            ' Now I need to create another entity
            num_entities = num_entities + 1
            i_new_boundent = i_new_boundent + 1
            A = entities1(k_dist_min).i_start_point
            B = entities1(k_dist_min).i_end_point
            ' Only a segment-count entity gets a new step here: length / (0.999 × segments). For
            ' length 10 and 4 segments that is about 2.5025. An entity that already has a step
            ' keeps it unchanged in this branch.
            If entities(k_dist_min).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED Then
                entities(k_dist_min).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                entities(k_dist_min).step_size = pd(k_dist_min).e_length / (0.999 * entities(k_dist_min).num_segments)
            End If
            entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
            entities(num_entities).step_size = entities(k_dist_min).step_size
            entities(num_entities).name = "L#" + AddZerosInString(i_new_boundent, 6)
            StrCpy(entities(num_entities).start_point, points(num_points).name)
            entities1(num_entities).i_start_point = num_points
            ' The same ordering as above applies: the far end is copied to the new entity before
            ' the old entity is shortened to end at the new point.
            StrCpy(entities(num_entities).end_point, entities(k_dist_min).end_point)
            entities1(num_entities).i_end_point = B

            StrCpy(entities(k_dist_min).end_point, points(num_points).name)


            entities1(k_dist_min).i_end_point = num_points
            StrCpy(entities1(num_entities).original_name, entities1(k_dist_min).original_name)
            entities1(num_entities).original_number = entities1(k_dist_min).original_number
            entities(num_entities).Circle_Definition = Enum_Circle_Definition.NONE

            Dim end_temp_Renamed As String = ""
            StrCpy(entities(num_entities).cd_point, end_temp_Renamed)
            entities1(num_entities).i_cd_point = 0
            entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY
            k_dist_min_add = num_entities
            If Not update_subregions_on(t_subregion_name, i, k_dist_min, k_dist_min_add, num_points, points, num_entities, entities, num_subregions, subregions, subregions1) Then
                bln_success = False
            End If
        End If
        ' After either branch, a positive ratio on the split entity gives the new entity a ratio
        ' of 1 rather than copying the original ratio.
        If entities(k_dist_min).ratio > 0 Then
            entities(num_entities).ratio = 1
        End If

        T_point_on_entity = bln_success
    End Function
End Module
