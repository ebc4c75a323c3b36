' Helpers that work on one point of a subregion's sequence. filling_pa_array records which
' entities end at each point. find_most_remote_point measures how far the other boundary sequences
' reach from a chosen point. processing_1 discards ray hits that meet their entity at too shallow
' an angle. They share the pa adjacency array and the 180-entry intpoint table that
' build_trial_segments fills.
Option Explicit On

Imports CybeVo.modDataStructures
Module modSI2SB1
    ''' <summary>
    ''' Appends to pa one entry per distinct point used by the first neis entities of sequence j in
    ''' subregion i. Each entry lists every touching entity and whether the point is its start or
    ''' its end. Entity 7 from point 3 to 5 and entity 8 from 5 to 9 give ip 3 {7 start}, ip 5 {7
    ''' end, 8 start} and ip 9 {8 end}. n_pa is read and updated, so existing entries are extended
    ''' rather than replaced. A negative entity index returns False and leaves pa partly filled.
    ''' </summary>
    Function filling_pa_array(ByRef i As Integer, ByRef j As Integer, ByRef neis As Integer, ByRef entities1() As Type_Entity1, ByRef subregions1() As Type_Subregion1, ByRef n_pa As Integer, ByRef pa() As PointAdj) As Boolean

        Dim Iterm As Integer
        Dim iterad As Integer
        Dim points_start As Integer
        Dim points_end As Integer

        ' For each point  find out which entities use them as ends points

        Dim kb As Integer
        kb = 1
        While kb <= neis
            Iterm = subregions1(i).seq_arr(j).i_ent_s(kb)
            If Iterm < 0 Then
                filling_pa_array = False
                Exit Function
            End If

            points_start = entities1(Iterm).i_start_point
            points_end = entities1(Iterm).i_end_point

            ' A linear search for an existing entry; a match jumps past the append.
            For iterad = 1 To n_pa
                If pa(iterad).ip = points_start Then
                    pa(iterad).i_adj = pa(iterad).i_adj + 1
                    pa(iterad).arr_adj(pa(iterad).i_adj) = Iterm
                    pa(iterad).start_or_end(pa(iterad).i_adj) = SoE.START__
                    GoTo 9001 'ITERM01
                End If
            Next iterad

            n_pa = n_pa + 1
            pa(n_pa).ip = points_start
            pa(n_pa).i_adj = 1
            pa(n_pa).arr_adj(1) = Iterm
            pa(n_pa).start_or_end(1) = SoE.START__
9001:       For iterad = 1 To n_pa
                If pa(iterad).ip = points_end Then
                    pa(iterad).i_adj = pa(iterad).i_adj + 1
                    pa(iterad).arr_adj(pa(iterad).i_adj) = Iterm
                    pa(iterad).start_or_end(pa(iterad).i_adj) = SoE.END__
                    GoTo 9002 'ITERM02
                End If
            Next iterad

            n_pa = n_pa + 1
            pa(n_pa).ip = points_end
            pa(n_pa).i_adj = 1
            pa(n_pa).arr_adj(1) = Iterm
            pa(n_pa).start_or_end(1) = SoE.END__
9002:       kb = kb + 1
        End While
        filling_pa_array = True
    End Function
    ''' <summary>
    ''' Over every boundary sequence of subregion i except j, finds the entity end point farthest
    ''' from pa(m).ip. dist_max gets the distance and kspe_max the point index, and both stay 0 if
    ''' no point lies beyond distance 0. Ties keep the first point found. A zero or negative entity
    ''' index returns False.
    ''' </summary>
    Function find_most_remote_point(ByRef i As Integer, ByRef j As Integer, ByRef m As Integer,
                         ByRef nseq As Integer,
                         ByRef points() As Type_Point,
                         ByRef entities1() As Type_Entity1,
                         ByRef subregions() As Type_Subregion,
                         ByRef subregions1() As Type_Subregion1,
                         ByRef pa() As PointAdj,
                         ByRef dist_max As Double,
                         ByRef kspe_max As Integer) As Boolean


        Dim ib As Integer
        Dim kseq As Integer
        Dim iterm As Integer
        Dim istart_point As Integer
        Dim iend_point As Integer
        Dim dist As Double
        Dim dist_y As Double
        Dim dist_x As Double

        dist_max = 0.0#
        kspe_max = 0
        For kseq = 1 To nseq                          ' for all sequences
            If kseq = j Then GoTo 4004

            If subregions1(i).seq_arr(kseq).internal_or_boundary = Type_Sequence_Connectivity.INTERNAL Then GoTo 4004

            For ib = 1 To subregions(i).seq(kseq).num_ent_in_seq             ' for all entities in seq

                iterm = subregions1(i).seq_arr(kseq).i_ent_s(ib)

                If iterm > 0 Then
                    'First inextial point
                    istart_point = entities1(iterm).i_start_point
                Else
                    find_most_remote_point = False
                    Exit Function
                End If

                dist_y = (points(istart_point).y - points(pa(m).ip).y)
                dist_x = (points(istart_point).x - points(pa(m).ip).x)
                dist = Hypot(dist_y, dist_x)
                If dist_max < dist Then
                    dist_max = dist
                    kspe_max = istart_point
                End If

                'Last End point

                iend_point = entities1(iterm).i_end_point
                dist_x = (points(iend_point).y - points(pa(m).ip).y)
                dist_y = (points(iend_point).x - points(pa(m).ip).x)

                dist = Hypot(dist_x, dist_y)
                If dist_max < dist Then
                    dist_max = dist
                    kspe_max = iend_point
                End If

            Next ib
4004:
        Next kseq

        find_most_remote_point = True

    End Function
    ''' <summary>
    ''' Rejects ray hits that meet their entity nearly edge-on. The angle at the hit, between
    ''' pa(m).ip and the entity's farther end, is folded to at most π. Hits under small_angle_limit
    ''' degrees or over 180 minus it get dist_min 1e31, so a limit of 10 rejects angles under 10° or
    ''' over 170°.
    ''' </summary>
    Sub processing_1(ByRef small_angle_limit As Double, ByRef i As Integer, ByRef m As Integer,
                  ByRef pa() As PointAdj,
                  ByRef intpoint() As IntersectionPoint1,
                  ByRef points() As Type_Point,
                  ByRef entities1() As Type_Entity1,
                  ByRef subregions1() As Type_Subregion1)

        Dim interseccion_y As Double
        Dim start_interseccion_y As Double
        Dim start_interseccion_x As Double
        Dim interseccion_x As Double
        Dim x_second_point As Double
        Dim y_second_point As Double
        Dim angles As Double
        Dim ie As Integer

        Dim ind_interseccion As Integer
        Dim b_start As Integer
        Dim b_end As Integer

        x_second_point = points(pa(m).ip).x
        y_second_point = points(pa(m).ip).y

        For ie = 0 To 179
            ' Entries at 1e32 or above are skipped: those with no hit, and those discarded by
            ' build_trial_segments or processing_2. Earlier 1e31 rejections are checked again.
            If intpoint(ie).dist_min <= 5.0E+31 Then

                interseccion_x = intpoint(ie).x
                interseccion_y = intpoint(ie).y

                ' The sign of the stored entity index is ignored.
                ind_interseccion = System.Math.Abs(subregions1(i).seq_arr(intpoint(ie).iseq).i_ent_s(intpoint(ie).kent))
                b_start = entities1(ind_interseccion).i_start_point
                b_end = entities1(ind_interseccion).i_end_point
                ' The farther end serves as the second arm, so the angle follows the entity even
                ' when the hit lies close to one of its ends.
                If Hypot(points(b_start).y - interseccion_y,
                         points(b_start).x - interseccion_x) >
                              Hypot(points(b_end).y - interseccion_y, points(b_end).x - interseccion_x) Then
                    start_interseccion_x = points(b_start).x
                    start_interseccion_y = points(b_start).y
                Else
                    start_interseccion_x = points(b_end).x
                    start_interseccion_y = points(b_end).y
                End If

                angles = d_angle(interseccion_x, interseccion_y, start_interseccion_x, start_interseccion_y, x_second_point, y_second_point)

                If angles > PI Then
                    angles = (2.0# * PI) - angles
                End If
                If (angles < (small_angle_limit * PI / 180.0)) Or (angles > ((180.0 - small_angle_limit) * PI / 180.0)) Then
                    intpoint(ie).dist_min = 1.0E+31
                End If
            End If
        Next ie
    End Sub
End Module
