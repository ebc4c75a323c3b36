''' <summary>
''' Screens up to 180 candidate target points (intpoint indices 0 to 179) for a new segment from the
''' center point pa(m).ip, and marks unsuitable ones with a large dist_min code. processing_3 tests
''' each candidate against the entities in subregion i's counter-clockwise boundary order, and
''' processing_4 tests it against the entities in its sequences. Both skip entities that touch the
''' center and candidates already rejected. A candidate gets 9.0E+34 when the center-to-candidate
''' segment crosses an entity, and 7.0E+34 or 8.0E+34 when too_close_point finds the entity's start
''' or end point too near that segment. Every code is at least 6.0E+34, the threshold both routines
''' use to skip earlier rejections.
''' </summary>
Module modSI2SB4
    ''' <summary>
    ''' Scratch point whose name receives a copy of the center point's name inside the candidate
    ''' loops of both routines.
    ''' </summary>
    Dim point_pa_m_ip_name As modDataStructures.Type_Point
    Public Sub processing_3(ByRef fast_or_rigorous As modDataStructures.Type_Speed_Option, ByRef first_or_second_call__i_to_ba As Integer, ByRef i As Integer, ByRef m As Integer, ByRef intpoint() As modDataStructures.IntersectionPoint1, ByRef pa() As modDataStructures.PointAdj, ByRef points() As modDataStructures.Type_Point, ByRef entities() As modDataStructures.Type_Entity, ByRef entities1() As modDataStructures.Type_Entity1, ByRef subregions() As modDataStructures.Type_Subregion, ByRef subregions1() As modDataStructures.Type_Subregion1, ByRef too_close_point_tol As Double)
        Dim n_arr As Integer, j As Integer, nar As Integer, ica As Integer, icb As Integer, ibn As Integer, i_max_at_start As Integer
        Dim small1 As Double, bigi As Double, bigi_used As Double
        Dim p As modDataStructures.Type_Point, q As modDataStructures.Type_Point

        ' Each boundary entity of subregion i is visited through the counter-clockwise order, with
        ' the sign of each entry dropped.
        For j = 1 To subregions(i).num_ent_in_reg
            ibn = Math.Abs(subregions1(i).i_ccw_order(j))
            ica = entities1(ibn).i_start_point
            nar = entities1(ibn).i_end_point
            ' Entities that end at the center point are skipped, since any segment from the center
            ' meets them at the center itself.
            If ica = pa(m).ip Or nar = pa(m).ip Then
                GoTo 50
            End If
            ' The entity step is derived from the straight distance between the entity's end
            ' points. An explicit step larger than half that distance is cut to just over half:
            ' distance 10 and step 6 give 10 / 1.9999999, about 5.00000025. Otherwise the distance
            ' is divided by the segment count, so 10 / 4 gives 2.5.
            small1 = modESD.Hypot(points(nar).y - points(ica).y, points(nar).x - points(ica).x)
            If entities(ibn).Step_Definition = modDataStructures.Enum_Step_Definition.STEP_DEFINED Then
                bigi = entities(ibn).step_size
                If bigi > small1 / 2.0 Then
                    bigi = small1 / 1.9999999
                End If
            Else
                bigi = small1 / CDbl(entities(ibn).num_segments)
            End If
            'interactions
            For n_arr = 0 To 179
                ' Candidates already rejected, with a code of 6.0E+34 or more, are not tested
                ' again.
                If intpoint(n_arr).dist_min >= 6.0E+34 Then
                    GoTo 222
                End If
                modORI_SAVE.StrCpy(point_pa_m_ip_name.name, points(pa(m).ip).name)
                i_max_at_start = intpoint(n_arr).kent
                icb = intpoint(n_arr).iseq
                ' A candidate with no entity index kent or no sequence index iseq is passed over.
                If i_max_at_start = 0 Or icb = 0 Then
                    GoTo 222
                End If
                p.x = intpoint(n_arr).x
                p.y = intpoint(n_arr).y

                ' The entity is treated as the straight line between its end points. If the
                ' center-to-candidate segment crosses it, the candidate is rejected with the
                ' highest code.
                If modINTER.inter(points(ica), points(nar), points(pa(m).ip), p, q) Then
                    'ember never occurs
                    '!  interference is the worst thing because closer point is not
                    '! 2 necessarily the intersection of entity and search_line.
                    intpoint(n_arr).dist_min = 9.0E+34
                    GoTo 222
                End If
                'ember ( too close to entity or to search_Line ) ?
                If first_or_second_call__i_to_ba = 1 Then
                    bigi_used = 2.0 * bigi
                Else
                    bigi_used = bigi
                End If
                ' The segment runs from the center (sp) to the candidate (ep), and the tested
                ' point is an entity end point. The call therefore measures how near the entity's
                ' start point lies to the proposed segment.
                If too_close_point(bigi_used, points(pa(m).ip), p, points(ica), too_close_point_tol) Then
                    intpoint(n_arr).dist_min = 7.0E+34
                    GoTo 222
                End If
                If too_close_point(bigi_used, points(pa(m).ip), p, points(nar), too_close_point_tol) Then
                    intpoint(n_arr).dist_min = 8.0E+34
                    GoTo 222
                End If
222:        Next n_arr
50:     Next j

    End Sub
    Public Sub processing_4(ByRef fast_or_rigorous As modDataStructures.Type_Speed_Option, ByRef first_or_second_call__i_to_b As Integer, ByRef i As Integer, ByRef m As Integer, ByRef intpoint() As modDataStructures.IntersectionPoint1, ByRef pa() As modDataStructures.PointAdj, ByRef points() As modDataStructures.Type_Point, ByRef entities() As modDataStructures.Type_Entity, ByRef entities1() As modDataStructures.Type_Entity1, ByRef subregions() As modDataStructures.Type_Subregion, ByRef subregions1() As modDataStructures.Type_Subregion1, ByRef too_close_point_tol As Double)
        Dim n_arr As Integer, j As Integer, nar As Integer, ica As Integer, icb As Integer, ibn As Integer, i_max_at_start As Integer
        Dim jseq As Integer
        Dim small1 As Double, bigi As Double, bigi_used As Double
        Dim p As modDataStructures.Type_Point, q As modDataStructures.Type_Point
        Dim small2 As Double

        ' Same screening as processing_3, but it walks the entities of every sequence of subregion
        ' i. Here nar is the sequence index and i_max_at_start holds the entity's end point.
        For nar = 1 To subregions(i).nseq

            For icb = 1 To subregions(i).seq(nar).num_ent_in_seq
                ibn = subregions1(i).seq_arr(nar).i_ent_s(icb)
                ica = entities1(ibn).i_start_point
                i_max_at_start = entities1(ibn).i_end_point
                '! This is another error, will be tested in the next instruction.
                If ica = pa(m).ip Or i_max_at_start = pa(m).ip Then
                    GoTo 55
                End If
                small1 = modESD.Hypot(points(i_max_at_start).y - points(ica).y, points(i_max_at_start).x - points(ica).x)
                If entities(ibn).Step_Definition = modDataStructures.Enum_Step_Definition.STEP_DEFINED Then
                    bigi = entities(ibn).step_size
                    If bigi > small1 / 2.0 Then
                        bigi = small1 / 1.9999999
                    End If
                Else
                    bigi = small1 / CDbl(entities(ibn).num_segments)
                End If
                'interactions
                For n_arr = 0 To 179
                    If intpoint(n_arr).dist_min >= 6.0E+34 Then
                        GoTo 33
                    End If
                    modORI_SAVE.StrCpy(point_pa_m_ip_name.name, points(pa(m).ip).name)
                    'Here both entities should be be the interfering object.
                    ' So here both ibn and kento are the interfering entities being tested
                    'for too close points. iseq and nseq are repeated data.
                    j = intpoint(n_arr).kent
                    jseq = intpoint(n_arr).iseq
                    If j = 0 Or jseq = 0 Then
                        GoTo 33
                    End If
                    ' A candidate that lies on this very entity (its kent entry in sequence iseq
                    ' equals ibn) is not tested against it.
                    If ibn = subregions1(i).seq_arr(jseq).i_ent_s(j) Then
                        GoTo 33
                    End If
                    p.x = intpoint(n_arr).x
                    p.y = intpoint(n_arr).y
                    If modINTER.inter(points(ica), points(i_max_at_start), points(pa(m).ip), p, q) Then
                        'ember never occurs
                        'interference is the worst thing because closer point is not
                        'necessarily the intersection of entity and search_line.
                        intpoint(n_arr).dist_min = 9.0E+34
                        GoTo 33
                    End If
                    'too close to entity or to search_Line ?

                    small2 = modT_CDTE.pow(points(pa(m).ip).y - p.y, 2.0) + modT_CDTE.pow(points(pa(m).ip).x - p.x, 2.0)
                    modT_CDTE.sqrt(small2)
                    If first_or_second_call__i_to_b = 1 Then
                        bigi_used = 2.0 * bigi
                    Else
                        bigi_used = bigi
                    End If
                    If too_close_point(bigi_used, points(pa(m).ip), p, points(ica), too_close_point_tol) Then
                        intpoint(n_arr).dist_min = 7.0E+34
                        GoTo 33
                    End If
                    If too_close_point(bigi_used, points(pa(m).ip), p, points(i_max_at_start), too_close_point_tol) Then
                        intpoint(n_arr).dist_min = 8.0E+34
                        GoTo 33
                    End If
33:             Next n_arr
55:         Next icb
        Next nar


    End Sub
    ''' <summary>
    ''' Decides whether point p lies within too_close_point_tol times step_on_ent of the segment
    ''' from sp to ep while also lying roughly alongside it. alph_js is the angle at sp between the
    ''' directions to ep and to p, and beta is the matching angle at ep. Both are folded into the
    ''' range 0 to π.
    ''' </summary>
    Public Function too_close_point(ByRef step_on_ent As Double, ByRef sp As modDataStructures.Type_Point, ByRef ep As modDataStructures.Type_Point, ByRef p As modDataStructures.Type_Point, ByRef too_close_point_tol As Double) As Boolean
        Dim alph_js As Double, small_dist As Double
        Dim beta As Double, alph1_js As Double

        too_close_point = False
        alph_js = modD_ANGLE.d_angle(sp.x, sp.y, ep.x, ep.y, p.x, p.y)
        alph1_js = modD_ANGLE.d_angle(sp.x, sp.y, ep.x, ep.y, p.x, p.y)
        If alph_js > Math.PI Then
            alph_js = 2.0 * Math.PI - alph_js
        End If
        beta = modD_ANGLE.d_angle(ep.x, ep.y, sp.x, sp.y, p.x, p.y)
        alph1_js = modD_ANGLE.d_angle(ep.x, ep.y, sp.x, sp.y, p.x, p.y)
        If beta > Math.PI Then
            beta = 2.0 * Math.PI - beta
        End If
        Dim small_dist1 As Double = modESD.Hypot(p.y - sp.y, p.x - sp.x)
        ' When both angles are at most π/2, p projects inside the segment, so the distance is the
        ' perpendicular |p - sp|·sin(alph). Example: sp (0,0), ep (10,0) and p (4,1) give |p - sp|
        ' = √17 and sin(alph) = 1/√17, so the distance is 1.
        If alph_js <= Math.PI / 2.0 And beta <= Math.PI / 2.0 Then
            small_dist = small_dist1 * Math.Sin(alph_js)
        Else
            ' An obtuse angle at sp makes sp the nearest point of the segment, so the distance is
            ' taken to sp. An obtuse angle at ep uses the distance to ep instead.
            If alph_js > Math.PI / 2.0 Then
                small_dist = small_dist1
            Else
                If beta > Math.PI / 2.0 Then
                    small_dist = modESD.Hypot(p.y - ep.y, p.x - ep.x)
                Else
                    Dim s1 As String = " Warning 'too_close_point' - report to JDN\n"
                    modQB.messegef(s1)
                End If
            End If
        End If
        ' The point counts as too close only when its distance is below tol times step and neither
        ' angle exceeds 3π/4 plus 1E-8. Points well behind either end are therefore ignored even
        ' when near. Continuing the example with tol 0.5 and step 3, 1 < 1.5 and both angles are
        ' small, so the result is True.
        If small_dist < too_close_point_tol * step_on_ent And alph_js <= 3.0 * Math.PI / 4.0 + 0.00000001 And beta <= 3.0 * Math.PI / 4.0 + 0.00000001 Then
            '! Note: For too close only, margin arc = 3 PI / 4
            too_close_point = True
            Exit Function
        End If
        too_close_point = False
    End Function
End Module
