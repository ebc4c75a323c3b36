' Casts rays from the point pa(m).ip and filters where they hit the boundary. build_trial_segments
' fills the 180-entry intpoint table with the nearest hit in each 2-degree direction, then marks
' hits that lie too near an entity end. processing_2 marks hits lying almost along an entity
' already attached to that point. The dist_min of each entry also acts as a status code: 1e35
' means no hit, 1e34 or 2e34 too close to the entity's start or end, and 1e32 too close to an
' adjacent entity; processing_1 uses 1e31.
Option Explicit On

Imports CybeVo.modDataStructures
Module modSI2SB2
    ''' <summary>
    ''' Each ray runs from pa(m).ip for dist_max at ie*2 degrees, so entry 45 points along +y. inter
    ''' intersects it with the straight chord of every entity in the boundary sequences of subregion
    ''' i other than j. The nearest hit's point, distance, sequence and entity position are kept.
    ''' entities and entities1 are indexed by the same entity number. Returns False if a hit entity
    ''' has no step size yet, leaving later entries unchecked.
    ''' </summary>
    Public Function build_trial_segments(ByRef constant_or_linear As Type_Step, ByRef i As Integer, ByRef j As Integer, ByRef m As Integer,
                              ByRef dist_max As Double, ByRef nseq As Integer,
                              ByRef points() As Type_Point, ByRef entities() As Type_Entity,
                              ByRef entities1() As Type_Entity1,
                              ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1,
                              ByRef pa() As PointAdj, ByRef intpoint() As IntersectionPoint1) As Boolean

        Static point_dist_max As Type_Point
        Static new_point As Type_Point
        Static entity_dist_ok As Boolean

        ' Reset on every call; every other static is set before it is used.
        entity_dist_ok = True
        Static ie As Integer
        Static kseq As Integer
        Static kent As Integer
        Static iterm As Integer
        Static jterm As Integer
        Static num_ent_seq As Integer
        Static iend_point As Integer
        Static istart_point As Integer
        Dim y_hypot As Double
        Dim x_hypot As Double
        Static hyp As Double
        Static cont_line As Boolean
        Static angle_ie As Double
        Static x_point_dist_max As Double
        Static y_point_dist_max As Double
        Static segment_effective_length As Double
        Static min_step_lim As Double
        Static distP1 As Double
        Static distP2 As Double

        ie = 0

7000:
        angle_ie = 2.0# * ie * PI / 180.0#
        '
        ' build the most remote point that lies in a segment at
        ' oriented angle_ie from the point of the wheel being rolled
        '
        y_point_dist_max = points(pa(m).ip).y
        x_point_dist_max = points(pa(m).ip).x
        point_dist_max.x = x_point_dist_max + dist_max * Math.Cos(angle_ie)
        point_dist_max.y = y_point_dist_max + dist_max * Math.Sin(angle_ie)
        intpoint(ie).angle = angle_ie
        ' 1e35 means no hit, because any real distance is smaller.
        intpoint(ie).dist_min = 1.0E+35
        intpoint(ie).kent = 0
        intpoint(ie).iseq = 0
        intpoint(ie).x = 0.0#
        intpoint(ie).y = 0.0#
        For kseq = 1 To nseq
            If kseq = j Then GoTo 7002
            If subregions1(i).seq_arr(kseq).internal_or_boundary =
                       Type_Sequence_Connectivity.INTERNAL Then GoTo 7002
            num_ent_seq = subregions(i).seq(kseq).num_ent_in_seq
            For kent = 1 To num_ent_seq

                iterm = System.Math.Abs(subregions1(i).seq_arr(kseq).i_ent_s(kent))
                istart_point = entities1(iterm).i_start_point
                iend_point = entities1(iterm).i_end_point

                cont_line = inter(points(pa(m).ip), point_dist_max, points(istart_point), points(iend_point), new_point)
                '
                'A new point was found lying in the segment for the Trial new_point.
                '
                If cont_line = True Then

                    y_hypot = points(pa(m).ip).y - new_point.y
                    x_hypot = points(pa(m).ip).x - new_point.x
                    hyp = Hypot(y_hypot, x_hypot)
                    '
                    ' this variable is to be kept in intpoint (entity module variable). The shortest
                    ' distance hyp  to a segment in the same oriented direction angle_ie  resulting
                    ' from this trial.
                    '
                    If hyp < intpoint(ie).dist_min Then
                        intpoint(ie).kent = kent
                        intpoint(ie).iseq = kseq
                        intpoint(ie).dist_min = hyp
                        intpoint(ie).x = new_point.x
                        intpoint(ie).y = new_point.y
                    End If
                End If
            Next kent
7002:
        Next kseq

        ie = ie + 1
        If ie <= 179 Then GoTo 7000
        '
        '   Setting the MAGIC_NUMBER In the previous loop could have generated 
        '   very close points to the existing points. We give it a chance 
        '   here

        ie = 0
7003:
        ' Entries with no hit are left unchanged.
        If intpoint(ie).dist_min = 1.0E+35 Then GoTo 7004
        kent = intpoint(ie).kent
        jterm = System.Math.Abs(subregions1(i).seq_arr(intpoint(ie).iseq).i_ent_s(kent))
        istart_point = entities1(jterm).i_start_point
        iend_point = entities1(jterm).i_end_point
        y_hypot = points(iend_point).y - points(istart_point).y
        x_hypot = points(iend_point).x - points(istart_point).x
        segment_effective_length = Hypot(y_hypot, x_hypot)

        If entities(jterm).Step_Definition = Enum_Step_Definition.STEP_DEFINED Then
            min_step_lim = entities(jterm).step_size
        Else
            messegef(" Error in si2sb_2.c : by this point all entities\n")
            entity_dist_ok = False
            GoTo 7005
        End If

        ' If twice the entity's step exceeds its chord, the limit becomes half the chord plus a
        ' tiny margin, so a hit near the middle can still pass. A chord of 3 with step 2 gives a
        ' limit just over 1.5.
        If (2.0# * min_step_lim) > segment_effective_length Then
            min_step_lim = (segment_effective_length / 2.0#) + sqrt(MACHEPS)
        End If
        '
        ' After building a new point in the iteration located on the same segment at less than min_step_lim
        ' then it must be discarded as the existing points are more than accurate. So here we 
        ' discard the solutions that are closer than min_step_lim to any of the two extreme of the 
        ' segment to which belongs
        '
        new_point.x = intpoint(ie).x
        new_point.y = intpoint(ie).y
        distP1 = Hypot(new_point.y - points(istart_point).y, new_point.x - points(istart_point).x)
        distP2 = Hypot(new_point.y - points(iend_point).y, new_point.x - points(iend_point).x)
        ' The start is checked first, so a hit too close to both ends is marked 1e34.
        If distP1 < min_step_lim Then
            intpoint(ie).dist_min = (1.0E+34)
        ElseIf distP2 < min_step_lim Then
            intpoint(ie).dist_min = (2.0E+34)
        End If
7004:
        ie += 1
        If ie <= 179 Then GoTo 7003
7005:
        build_trial_segments = entity_dist_ok
    End Function
    ''' <summary>
    ''' For each entity attached to pa(m).ip, takes its far end. Every live hit whose direction from
    ''' pa(m).ip lies within small_angle_limit degrees of that end's direction is marked 1e32, with
    ''' angles folded to at most π. With a limit of 15, a hit 10° off an adjacent entity is dropped.
    ''' </summary>
    Function processing_2(ByRef small_angle_limit As Double, ByRef i As Integer, ByRef m As Integer,
                  ByRef pa() As PointAdj, ByRef points() As Type_Point, ByRef entities() As Type_Entity,
                  ByRef entities1() As Type_Entity1, ByRef subregions1() As Type_Subregion1,
                  ByRef intpoint() As IntersectionPoint1) As Boolean


        Dim x_second_point As Double
        Dim y_second_point As Double
        Dim y_interseccion As Double
        Dim x_interseccion As Double
        Dim angles As Double
        Dim ie As Integer
        Dim iterating As Integer
        Dim jterm As Integer

        Dim x_point_first_mre As Double
        Dim y_point_first_mre As Double

        x_second_point = points(pa(m).ip).x
        y_second_point = points(pa(m).ip).y

        For iterating = 1 To pa(m).i_adj
            jterm = pa(m).arr_adj(iterating)
            If pa(m).start_or_end(iterating) = SoE.START__ Then
                x_point_first_mre = points(entities1(jterm).i_end_point).x
                y_point_first_mre = points(entities1(jterm).i_end_point).y
            ElseIf pa(m).start_or_end(iterating) = SoE.END__ Then
                x_point_first_mre = points(entities1(jterm).i_start_point).x
                y_point_first_mre = points(entities1(jterm).i_start_point).y
            Else
                messegef(" START/END error in processing_2().\n")
                processing_2 = False
            End If

            For ie = 0 To 179

                ' Hits marked 1e34 or higher are skipped, as are entries with no entity position.
                If intpoint(ie).dist_min > 1.0E+33 Then GoTo 28
                If intpoint(ie).kent = 0 Then GoTo 28
                x_interseccion = intpoint(ie).x
                y_interseccion = intpoint(ie).y

                angles = d_angle(x_second_point, y_second_point, x_interseccion, y_interseccion, x_point_first_mre, y_point_first_mre)
                If angles > PI Then
                    angles = (2.0# * PI) - angles
                End If
                If angles < (small_angle_limit * PI / 180.0) Then
                    intpoint(ie).dist_min = 1.0E+32
                End If
28:         Next ie
        Next iterating
        processing_2 = True
    End Function
End Module
