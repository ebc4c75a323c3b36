' Turns closed loops found in the entity sequences of each subregion into holes or new subregions,
' then moves enclosed entities between subregions and splits sequences by connectivity. For each
' original subregion, recognize_holes walks each sequence in s_now from its lowest point, turning
' at each junction by the largest d_angle until a point repeats. Each loop is either matched
' against the "H" sequences in sohs or appended as a new "R^" subregion that takes over the
' T-points inside it. After each loop, remove_hanging_entities is called and the same sequence is
' walked again. Then, working from the last subregion down, each outer boundary polygon claims
' entities of lower-numbered subregions whose midpoints lie inside it. Finally, empty names and
' sequences are squeezed out, and sequences whose entities are not all joined through shared
' endpoints are split.
Imports CybeVo.modDataStructures

Module modRECHOLES

    ''' <summary>
    ''' Returns True only if no step jumps to return_false. num_subregions, subregions, s_now, the
    ''' subregion_name of points, and ip_start/ip_end are all changed in place; sohs is only read.
    ''' ip_start(e) and ip_end(e) are the point numbers at the two ends of entity e, so they index
    ''' points.
    ''' </summary>
    Function recognize_holes(ByRef num_subregions As Integer, ByRef sohs() As Type_Subregion_Original_Holes, ByRef s_now() As Type_Subregion_Original_Holes, ByRef subregions() As Type_Subregion, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef ip_start() As Integer, ByRef ip_end() As Integer) As Boolean
        ' This subroutine takes subregions with outer boundaries comprised
        ' of simple (single-connected) entities and makes holes out of entities
        ' whose 2 or more enclosing entities comprise holes.

        Static success As Boolean, nsub As Integer, numb_holes As Integer, assuming_number As Integer, total_sea As Integer
        ' Static locals keep their storage between calls: the working arrays are reallocated at
        ' entry and shrunk again at both exits, and the walk's scalars are reset at start_nother.
        Static base As Integer, nother As Integer, m As Integer, ip_is As Integer, ip_ns As Integer, num_ns As Integer, ips As Integer
        Static ymin As Double, ipymin As Integer, ip_outer As Integer, distance_outer As Double, chain_found As Boolean, close_line As Boolean
        Static xi As Double, yi As Double, xj As Double, yj As Double, xo As Double, yo As Double, side As Double, separation_angle As Double, smallest_angle As Double
        Static ipcs As Integer, ipps As Integer, ip_cs As Integer, ip_ps As Integer, best_ip As Integer, best_connected As Integer, ip_test As Integer, ip_s As Integer, ip_e As Integer, ip_last As Integer
        Static inop As Type_In_Or_Out
        ' pn(k) is the k-th point of a walk and chain_start_point(k) the signed entity joining
        ' pn(k-1) to pn(k): positive when walked from ip_start to ip_end, negative when walked the
        ' other way.
        Static pn() As Integer, chain_start_point() As Integer, seq() As Integer, signed_ent() As Integer, boundary_ent() As Integer, cp() As Integer, sewn() As Boolean
        Static xy() As Type_Point, xy_hole() As Type_Point
        Dim c As Integer, d As Integer, entity_name As String, first_ip As Integer, i As Integer, ic As Integer, iee As Integer, j As Integer, j2 As Integer, j3 As Integer
        Dim k As Integer, l As Integer, max_connected_size As Integer, mid_point As Type_Point, n As Integer, numb_pts_this_subregion As Integer, process_boundary As Boolean
        Dim qualified As Boolean, s As Integer, side1 As Double, side2 As Double, string1 As String, t As String, test_node As Integer

        success = True

        ReDim pn(0), chain_start_point(0), seq(0)
        ReDim xy(0), signed_ent(0), boundary_ent(0), cp(0), sewn(0), xy_hole(0)

        ' nsub freezes the count of original subregions. num_subregions grows as loops become new
        ' subregions, but only the original ones are walked and passed to remove_hanging_entities.
        nsub = num_subregions
        numb_holes = 0
        assuming_number = 0
        For base = 1 To nsub
            ' remember original name of subregion base because this name
            ' was used in other places to refer to its subregions:
            StrCpy(subregions(base).name_before_cad_processing, subregions(base).name)
            For nother = 1 To s_now(base).nseq
' Re-entered for the same sequence after each loop, because a name has been removed from it and
' another loop may remain.
start_nother:
                chain_found = True
                If s_now(base).seq(nother).num_ent_in_seq = 0 Then GoTo next_nother
                ' The lowest point search starts far above any coordinate, and a tie at equal y
                ' prefers the larger x. Example: entity (0,0)-(3,2) sets ymin to 0 at (0,0); an
                ' entity starting at (5,0) then moves ipymin to (5,0).
                ymin = 1.0E+32
                ipymin = 0
                num_ns = s_now(base).seq(nother).num_ent_in_seq
                ' seq(m) holds the entity number of the m-th name in the sequence, for the walk
                ' below.
                ReDim seq(num_ns + 1)
                For m = 1 To num_ns
                    entity_name = s_now(base).seq(nother).ent_s_name(m)
                    ip_ns = find_entity_number(entity_name, num_entities, entities)
                    seq(m) = ip_ns
                    'note that the 'points' may not be in the cclockwise sense:
                    If points(ip_start(ip_ns)).y = ymin AndAlso points(ip_start(ip_ns)).x > points(ipymin).x Then
                        ipymin = ip_start(ip_ns)
                    ElseIf points(ip_end(ip_ns)).y = ymin AndAlso points(ip_end(ip_ns)).x > points(ipymin).x Then
                        ipymin = ip_end(ip_ns)
                    Else
                        If points(ip_start(ip_ns)).y < ymin Then
                            ymin = points(ip_start(ip_ns)).y : ipymin = ip_start(ip_ns)
                        End If
                        If points(ip_end(ip_ns)).y < ymin Then
                            ymin = points(ip_end(ip_ns)).y : ipymin = ip_end(ip_ns)
                        End If
                    End If
                Next m
                ' ipymin stays 0 only if no end point was found below the starting ymin.
                If ipymin = 0 Then
                    messegef(" Error in 'recognize_holes' :\n   no Ymin found. Stop.\n")
                    GoTo return_false
                End If
                ' find the entity that has a furthest counterclockwise end
                ' for outer boundary and a horizontal line going through its
                ' lowest end:
                ip_outer = 0
                ' Upper bound for the smallest angle; the first entity at ipymin whose clamped
                ' d_angle is lower replaces it.
                distance_outer = 3.151592653589793
                For m = 1 To num_ns
                    ip_is = seq(m)
                    ' A reference point (xo,yo) is placed at the same distance as the entity's far
                    ' end, but straight to the right of the lowest point. d_angle, with the lowest
                    ' point as the vertex, then compares the entity's direction with that
                    ' horizontal ray, and the smallest result becomes ip_outer.
                    If ip_start(ip_is) = ipymin Then
                        xi = points(ipymin).x
                        yi = points(ipymin).y
                        xj = points(ip_end(ip_is)).x
                        yj = points(ip_end(ip_is)).y
                        side1 = yj - yi : side2 = xj - xi
                        side = Hypot(side1, side2)
                        xo = side + xi
                        yo = yi
                        separation_angle = d_angle(xi, yi, xo, yo, xj, yj)
                        If separation_angle < 0 Then separation_angle = 0
                        If separation_angle < distance_outer Then
                            distance_outer = separation_angle
                            ip_outer = ip_is
                        End If
                    ElseIf ip_end(ip_is) = ipymin Then
                        xi = points(ipymin).x
                        yi = points(ipymin).y
                        xj = points(ip_start(ip_is)).x
                        yj = points(ip_start(ip_is)).y
                        side2 = yj - yi : side1 = xj - xi
                        side = Hypot(side2, side1)
                        xo = side + xi
                        yo = yi
                        separation_angle = d_angle(xi, yi, xo, yo, xj, yj)
                        If separation_angle < 0 Then separation_angle = 0
                        If separation_angle < distance_outer Then
                            distance_outer = separation_angle : ip_outer = ip_is
                        End If
                    End If
                Next m
                ' pn(0) is the lowest point, and the first step follows ip_outer, signed by which
                ' of its ends sits at ipymin.
                ReDim pn(num_ns + 1)
                pn(0) = ipymin : ReDim chain_start_point(num_ns + 1)
                If ipymin = ip_start(ip_outer) Then
                    chain_start_point(1) = ip_outer : pn(1) = ip_end(ip_outer)
                ElseIf ipymin = ip_end(ip_outer) Then
                    chain_start_point(1) = -ip_outer : pn(1) = ip_start(ip_outer)
                End If
                ' ipcs and ipps always advance together, so chain_start_point(k) joins pn(k-1) to
                ' pn(k) throughout the walk.
                ipcs = 1 : ipps = 1
                Do
                    close_line = False
                    ip_cs = chain_start_point(ipcs) : ip_ps = pn(ipps)
                    best_ip = 0 : best_connected = 0 : smallest_angle = 0
                    ' Every other entity of the sequence that touches the current point pn(ipps)
                    ' is a candidate. d_angle is taken at that point, between the back end of the
                    ' entity just walked and the candidate's far end. The largest value wins,
                    ' which fixes the direction the walk turns at junctions.
                    For m = 1 To num_ns
                        ip_test = seq(m)
                        ' The entity just walked is skipped so the walk cannot step straight back
                        ' along it.
                        If ip_test = Math.Abs(ip_cs) Then GoTo next_m
                        ip_s = ip_start(ip_test) : ip_e = ip_end(ip_test)
                        If ip_s <> ip_ps And ip_e <> ip_ps Then GoTo next_m
                        xi = points(ip_ps).x : yi = points(ip_ps).y
                        ' u-coordinates of the line segments being compared:
                        If ip_cs > 0 Then
                            xj = points(ip_start(Math.Abs(ip_cs))).x : yj = points(ip_start(Math.Abs(ip_cs))).y
                        Else
                            xj = points(ip_end(Math.Abs(ip_cs))).x : yj = points(ip_end(Math.Abs(ip_cs))).y
                        End If
                        If ip_s = ip_ps Then
                            xo = points(ip_e).x : yo = points(ip_e).y
                        ElseIf ip_e = ip_ps Then
                            xo = points(ip_s).x : yo = points(ip_s).y
                        End If
                        separation_angle = d_angle(xi, yi, xj, yj, xo, yo)
                        If separation_angle <= 0 Then separation_angle = 0
                        If separation_angle > smallest_angle Then
                            smallest_angle = separation_angle
                            If ip_ps = ip_s Then
                                best_ip = ip_test
                            Else
                                best_ip = -ip_test
                            End If
                            If ip_ps = ip_s Then
                                best_connected = ip_e
                            Else
                                best_connected = ip_s
                            End If
                        End If
next_m:
                    Next m
                    ' Dead end: nothing else touches the current point. After
                    ' remove_hanging_entities, loop_completed walks the sequence again only if at
                    ' least one step had been taken.
                    If best_ip = 0 Then
                        If remove_hanging_entities(nsub, s_now, num_entities, entities, ip_start, ip_end) Then GoTo loop_completed
                        messegef("Unsuccessful return from remove_hanging_entities()\n in recholes.c\n")
                        GoTo return_false
                    End If
                    ' Clearing chain_found on any accepted step is what makes loop_completed
                    ' return to start_nother.
                    chain_found = False       ' required by more_sea.for
                    ipcs = ipcs + 1
                    chain_start_point(ipcs) = best_ip
                    ipps = ipps + 1
                    pn(ipps) = best_connected
                    ' The walk closes when the new point equals an earlier one, and m keeps that
                    ' earlier index. Example: pn = 4, 7, 9, 12, 7 closes with m = 1.
                    For m = 0 To ipps - 1
                        If pn(m) = pn(ipps) Then close_line = True : Exit For
                    Next m
                    ' A repeat of the point two steps back, such as 7, 9, 7, closes through only
                    ' two entities and is treated as an error.
                    If m = ipps - 2 Then messegef("Impossible loop closure in recholes.c\n") : GoTo return_false
                Loop While close_line = False
                ' ip_last is the entity to drop from the sequence. It is the one leading into the
                ' loop's first point, or ip_outer when the loop closes back at the lowest point (m
                ' = 0).
                ip_last = Math.Abs(ip_outer)
                If m > 0 Then ip_last = Math.Abs(chain_start_point(m))
                n = 0
                ' Moves the closed part to the front and drops the signs. With m = 1 and pn = 4,
                ' 7, 9, 12, 7, the result is pn = 7, 9, 12, 7 with the three loop entities in
                ' chain_start_point(1..3), so ipcs = ipps = 3 and pn(3) repeats pn(0).
                For m = m + 1 To ipcs
                    pn(n) = pn(m - 1) : n = n + 1 : chain_start_point(n) = Math.Abs(chain_start_point(m))
                Next m
                ipps = n
                ipcs = n
                pn(ipps) = pn(0)
                '===========================================================================
                ' thus, the hole has been recognized. Find out its name:
                For m = 1 To num_ns
                    ' Blanking the name marks ip_last for removal; the next loop squeezes out
                    ' blanks.
                    If Math.Abs(seq(m)) = ip_last Then StrCpy(s_now(base).seq(nother).ent_s_name(m), "") : Exit For
                Next m
                ' eliminate deleted entities from the sequence:
                ips = 0
                ' Compacts the names in place and keeps their order, so ips ends as the new entity
                ' count.
                For m = 1 To num_ns
                    If strcmp(s_now(base).seq(nother).ent_s_name(m), "") Then
                        ips = ips + 1
                        StrCpy(s_now(base).seq(nother).ent_s_name(ips), s_now(base).seq(nother).ent_s_name(m))
                    End If
                Next m
                s_now(base).seq(nother).num_ent_in_seq = ips
                s_now(base).seq(nother).CheckMemory()
                ' m runs to ipcs + 1 only when ip_outer is not one of the loop entities.
                For m = 1 To ipcs
                    If Math.Abs(ip_outer) = Math.Abs(chain_start_point(m)) Then Exit For
                Next m
                'attention, outer boundary is repeated when 'ip_outer' appears again:
                If m <> ipcs + 1 Then GoTo check_if_hole ' items from sohs may be needed
                ' The loop missed ip_outer, so the sequence is walked again from a fresh lowest
                ' point after remove_hanging_entities.
                If Not remove_hanging_entities(nsub, s_now, num_entities, entities, ip_start, ip_end) Then
                    messegef(" Unsuccessful return from  remove_hanging entities()\n in recholes.c\n")
                    GoTo return_false
                End If
                ReDim chain_start_point(0), pn(0), seq(0)
                GoTo start_nother
'------------------------------------------------------------------
check_if_hole:
                'the above criterion does not work for nontrivial multiconnected boundaries
                'because, though all the given entities compose the hole, it does not
                'have to be the 'member' of the 'sohs' list:
                process_boundary = False
                ' A loop matches an "H" sequence of sohs(base) when the counts agree and c, the
                ' number of (listed name, loop entity) pairs that strcmp reports as matching,
                ' equals ipcs. Example: listed E1, E2, E3 against the same three loop entities
                ' gives c = 3.
                For m = 1 To sohs(base).nseq
                    If Left(sohs(base).seq(m).name, 1) = "H" Then
                        If sohs(base).seq(m).num_ent_in_seq <> ipcs Then GoTo next_m2
                        c = 0
                        For l = 1 To sohs(base).seq(m).num_ent_in_seq
                            For k = 1 To ipcs
                                If Not strcmp(sohs(base).seq(m).ent_s_name(l), entities(chain_start_point(k)).name) Then
                                    c = c + 1
                                End If
                            Next k
                        Next l
                        If c <> ipcs Then GoTo next_m2    ' don't compare further
                        ' this is a hole comprised only by one sohs(base).seq(m).ent_s_name
                        process_boundary = True             ' found what we're looking for
                        Exit For
                    End If
next_m2:
                Next m
                ' An unmatched loop becomes a new subregion appended after all others. It is named
                ' "R^" plus its zero-padded index and inherits the base's ref and original name.
                If Not process_boundary Then
'------------------------------------------------------------------ ' here all T-points 'belonging' to this boundary must be relabelled
                    assuming_number = assuming_number + 1
                    '-------------------------------------------------------
                    num_subregions = num_subregions + 1
                    '-------------------------------------------------------
                    If num_subregions > MAX_SUBREGIONS AndAlso Not MemorySubRegion(subregions, num_subregions) Then
                        string1 = " In recholes.c: Increase " & "MAX_SUBREGIONS(" & MAX_SUBREGIONS & ") in qb_drv.h'\n"
                        messegef(string1) : GoTo return_false
                    End If
                    '-------------------------------------------------------
                    subregions(num_subregions).name = "R^" & AddZerosInString(num_subregions, 6)
                    '-------------------------------------------------------
                    StrCpy(subregions(num_subregions).name_before_cad_processing, subregions(base).name)
                    '-------------------------------------------------------
                    subregions(num_subregions).ref = subregions(base).ref
                    ' The loop entities become the new subregion's outer boundary, with no inner
                    ' sequences yet.
                    subregions(num_subregions).num_ent_in_reg = ipcs
                    ReDim subregions(num_subregions).ent_name(ipcs)
                    subregions(num_subregions).nseq = 0
                    '-------------------------------------------------------
                    For m = 1 To subregions(num_subregions).num_ent_in_reg
                        ' Each boundary is limited to MAX_ENTITIES_PER_BOUNDARY entities.
                        If m > MAX_ENTITIES_PER_BOUNDARY Then
                            messegef(" Increase MAX_ENTITIES_PER_BOUNDARY in qb_drv.h. \n") : GoTo return_false
                        End If
                        StrCpy(subregions(num_subregions).ent_name(m), entities(chain_start_point(m)).name)
                    Next m
                    '-------------------------------------------------------
                    ReDim xy_hole(subregions(num_subregions).num_ent_in_reg + 1)
                    ' After the shift, ipcs and ipps are both n, so this checks that the polygon
                    ' has one edge per boundary entity.
                    If subregions(num_subregions).num_ent_in_reg <> ipps Then
                        messegef(" In 'recholes.c': internal error A. \n")
                        string1 = " subregion(" & num_subregions & ") = " & subregions(num_subregions).name & ": " & "num_ent_in_reg(" & num_subregions & ") = " & subregions(num_subregions).num_ent_in_reg _
                            & "     <>    ip_num(" & num_subregions & ")"
                        messegef(string1)
                        messegef(" Entities comprising the boundary of this subregion:\n")
                        '-------------------------------------------------------
                        For l = 1 To subregions(num_subregions).num_ent_in_reg
                            string1 = subregions(num_subregions).ent_name(l) & ":"
                            messegef(string1)
                        Next l
                        messegef("\n")
                        GoTo return_false
                    End If
                    ' xy_hole gets ipps + 1 vertices, the last repeating the first, as the polygon
                    ' for polypoin1.
                    For ips = 0 To ipps
                        xy_hole(ips) = points(pn(ips)).Clone()
                    Next ips
                    ' Only T-points with a nonzero step or rad are tested. Any that lie within 10
                    ' times sqrt(DBL_EPSILON) of a non-T point, or that are labelled with a
                    ' subregion other than base, are skipped. A point inside the loop is
                    ' relabelled to the new subregion, and one on its boundary is an input error.
                    For ips = 1 To num_points             ' all T-points should be checked
                        If Left(points(ips).name, 1) = "T" AndAlso Not (Math.Abs(points(ips).step_Renamed) < 0.0000000001 And Math.Abs(points(ips).rad) < 0.0000000001) Then
                            For m = 1 To num_points
                                If Left(points(m).name, 1) <> "T" Then
                                    side1 = points(m).y - points(ips).y
                                    side2 = points(m).x - points(ips).x
                                    If Hypot(side1, side2) < 10.0 * sqrt(DBL_EPSILON) Then GoTo next_ips
                                End If
                            Next m
                            If strcmp(points(ips).subregion_name, subregions(base).name) Then GoTo next_ips
                            inop = polypoin1(ipps, xy_hole, points(ips))
                            Select Case inop
                                Case Type_In_Or_Out.O
                                Case Type_In_Or_Out.i
                                    StrCpy(points(ips).subregion_name, subregions(num_subregions).name)
                                Case Type_In_Or_Out.b
                                    string1 = " Input data error : T-point " & points(ips).name & " belongs to an entity. Stop.\n"
                                    messegef(string1) : GoTo return_false
                                Case Type_In_Or_Out.e
                                    messegef(" In 'recholes' (T-type check): error 'E'\n") : GoTo return_false
                                Case Else
                                    messegef(" Cannot happen\n") : GoTo return_false
                            End Select
                        End If
next_ips:
                    Next ips
                    ReDim xy_hole(0)
                End If
'------------------------------------------------------------------ ' up to here all T-points 'belonging' to this boundary must be relabelled
                If Not remove_hanging_entities(nsub, s_now, num_entities, entities, ip_start, ip_end) Then
                    messegef(" Unsuccessful return from remove_hanging entities()\n in recholes.c\n")
                    GoTo return_false
                End If
loop_completed:
                ReDim pn(0), chain_start_point(0), seq(0)
                ' chain_found is still True only when the walk stopped before its first step; in
                ' every other case the same sequence is walked again.
                If Not chain_found Then GoTo start_nother
next_nother:
            Next nother
        Next base
        ' ReDim empties ip_start and ip_end at the new entity count, so the geometry below depends
        ' on recover_point_numbers succeeding with them.
        ReDim ip_start(num_entities + 1), ip_end(num_entities + 1)
        If Not recover_point_numbers(num_points, points, num_entities, entities, ip_start, ip_end) Then
            messegef("Unsuccessful return from  recover_point_numbers()\n  in recholes.c\n")
            GoTo return_false
        End If
        'NOTE: it is possible that all entities forming the holes are within
        '      other subregions. The following logic detects and corrects this
        ' First, create the list of all holes introduced by 'remove_hanging_entities'
        ' [ 'xy()', 'sewn()' here are for calculating purposes only ]:
        total_sea = 0
        '   cycle around subregions; find all Hi entities there for a given 'Ri'
        '      This contains all the entities which form the holes
        '   create the lists
        For base = num_subregions To 1 Step -1
            n = subregions(base).num_ent_in_reg ' this is always the outer boundary now
            ' boundary_ent(j) and cp(j) are the start and end points of boundary entity j; sewn
            ' marks entities already placed in the polygon.
            ReDim boundary_ent(n + 1), cp(n + 1)
            ReDim sewn(n + 1)
            For j = 1 To n
                sewn(j) = False
            Next j
            For j = 1 To n
                StrCpy(t, subregions(base).ent_name(j))
                ip_ns = find_entity_number(t, num_entities, entities)
                boundary_ent(j) = ip_start(ip_ns)
                cp(j) = ip_end(ip_ns)
            Next j
            ReDim xy(n + 1)
            ' loop here:
            xy(0) = points(boundary_ent(1)).Clone()  ' start point
            xy(1) = points(cp(1)).Clone()  ' end point
            sewn(1) = True : xy(n) = xy(0).Clone() ' end point
            first_ip = cp(1)                   ' end point
            iee = 1
loop_until_done:
            For j = 2 To n
                If sewn(j) Then GoTo next_j
                If boundary_ent(j) = first_ip Then
                    iee = iee + 1
                    If iee = n Then GoTo end_of_this_boundary
                    xy(iee) = points(cp(j)).Clone()
                    first_ip = cp(j)
                    sewn(j) = True
                    GoTo loop_until_done
                ElseIf cp(j) = first_ip Then
                    iee = iee + 1
                    If iee = n Then GoTo end_of_this_boundary
                    xy(iee) = points(boundary_ent(j)).Clone()
                    first_ip = boundary_ent(j)
                    sewn(j) = True
                    GoTo loop_until_done
                End If
next_j:
            Next j
            '------------------
            messegef(" Not found.\n")
            GoTo return_false
end_of_this_boundary:
            ' to check if entities from this boundary are within subregions
            ' outputs: subregions[].seq[].ent_s_name and subregions[].nseq:
            For ips = 1 To base - 1
                max_connected_size = subregions(ips).nseq
                For l = 1 To max_connected_size
                    numb_pts_this_subregion = subregions(ips).seq(l).num_ent_in_seq
                    For m = 1 To numb_pts_this_subregion
                        If subregions(ips).seq(l).ent_s_name(m) <> "" Then
                            ' j becomes the index of the named entity; running past num_entities
                            ' means the name is unknown.
                            For j = 1 To num_entities
                                If Not strcmp(subregions(ips).seq(l).ent_s_name(m), entities(j).name) Then Exit For
                            Next j
                            If j > num_entities Then
                                string1 = "Error in recholes(): entity " & subregions(ips).seq(l).ent_s_name(m) & " not found in entities    (1)"
                                messegef(string1) : GoTo return_false
                            End If
                            mid_point.x = (points(ip_start(j)).x + points(ip_end(j)).x) / 2.0
                            mid_point.y = (points(ip_start(j)).y + points(ip_end(j)).y) / 2.0
                            inop = polypoin1(n, xy, mid_point)
                            If inop <> Type_In_Or_Out.i Then Exit For
                        End If
                    Next m
                    If inop = Type_In_Or_Out.i Then
                        subregions(base).nseq = subregions(base).nseq + 1
                        subregions(base).CheckMemorySeq()
                        subregions(base).seq(subregions(base).nseq).num_ent_in_seq = numb_pts_this_subregion
                        subregions(base).seq(subregions(base).nseq).CheckMemory()
                        StrCpy(subregions(base).seq(subregions(base).nseq).name, subregions(ips).seq(l).name)
                        For j = 1 To numb_pts_this_subregion
                            StrCpy(subregions(base).seq(subregions(base).nseq).ent_s_name(j), subregions(ips).seq(l).ent_s_name(j))
                        Next j
                        numb_pts_this_subregion = 0
                    End If
                Next l
            Next ips

            '------------------------------------------------------
            ' The following re-analysis gives additional result,
            ' which is out of the scope of this routine. It is calculated
            ' to pick up the name of the sequence which will be affected.
            '------------------------------------------------------
            For ips = 1 To base - 1
                max_connected_size = subregions(ips).nseq : l = 0
                Do
                    l = l + 1
                    numb_pts_this_subregion = subregions(ips).seq(l).num_ent_in_seq
                    If numb_pts_this_subregion < 1 Then GoTo next_l
                    inop = Type_In_Or_Out.O
                    For j = 1 To numb_pts_this_subregion
                        If subregions(ips).seq(l).ent_s_name(j) <> "" Then
                            For j3 = 1 To num_entities
                                If Not strcmp(subregions(ips).seq(l).ent_s_name(j), entities(j3).name) Then Exit For
                            Next j3
                            If j3 > num_entities Then
                                string1 = "Error in recholes(): entity " & subregions(ips).seq(l).ent_s_name(j) & " not found in entities()   (2)"
                                messegef(string1) : GoTo return_false
                            End If
                            mid_point.x = (points(ip_start(j3)).x + points(ip_end(j3)).x) / 2.0
                            mid_point.y = (points(ip_start(j3)).y + points(ip_end(j3)).y) / 2.0
                            inop = polypoin1(n, xy, mid_point)
                            If inop = Type_In_Or_Out.i Then   ' bottom point is within subregion base !
                                ' qualified becomes True when the name already appears in any
                                ' sequence of base, for example one copied by the first pass.
                                qualified = False
                                For c = 1 To subregions(base).nseq
                                    For d = 1 To subregions(base).seq(c).num_ent_in_seq
                                        If Not strcmp(subregions(base).seq(c).ent_s_name(d), entities(j3).name) Then qualified = True : Exit For
                                    Next d
                                Next c
                                If Not qualified Then
                                    subregions(base).nseq = subregions(base).nseq + 1
                                    subregions(base).CheckMemorySeq()
                                    subregions(base).seq(subregions(base).nseq).num_ent_in_seq = 1
                                    subregions(base).seq(subregions(base).nseq).CheckMemory()
                                    subregions(base).seq(subregions(base).nseq).name = "S^" & AddZerosInString(total_sea, 5)
                                    total_sea = total_sea + 1
                                    StrCpy(subregions(base).seq(subregions(base).nseq).ent_s_name(1), subregions(ips).seq(l).ent_s_name(j))
                                End If
                                StrCpy(subregions(ips).seq(l).ent_s_name(j), "")
                            End If
                        End If
                    Next j
                    ' Blanks are squeezed out, leaving only the entities that lie outside base.
                    s = 0
                    For j = 1 To numb_pts_this_subregion
                        If strLen(subregions(ips).seq(l).ent_s_name(j)) > 0 Then
                            s = s + 1
                            StrCpy(subregions(ips).seq(l).ent_s_name(s), subregions(ips).seq(l).ent_s_name(j))
                        End If
                    Next j
                    numb_pts_this_subregion = s
                    subregions(ips).seq(l).num_ent_in_seq = s
next_l:
                Loop While l < max_connected_size
            Next ips

            '------------------------------------------------------
            ReDim sewn(0), xy(0), boundary_ent(0), cp(0)
        Next base

        ' Final clean-up: blank names are squeezed out of every sequence, then sequences with no
        ' entities are dropped and the rest are moved down in order.
        For ic = 1 To num_subregions
            For l = 1 To subregions(ic).nseq                ' remove emptied entity names
                test_node = 0
                For m = 1 To subregions(ic).seq(l).num_ent_in_seq
                    If subregions(ic).seq(l).ent_s_name(m) <> "" Then
                        test_node = test_node + 1
                        subregions(ic).seq(l).ent_s_name(test_node) = subregions(ic).seq(l).ent_s_name(m)
                    End If
                Next m
                subregions(ic).seq(l).num_ent_in_seq = test_node
                subregions(ic).seq(l).CheckMemory()
            Next l
        Next ic
        For base = 1 To num_subregions

            ip_is = subregions(base).nseq
            j2 = 0
            For j = 1 To ip_is
                ' j2 never exceeds j, so copying down never overwrites a sequence not yet read.
                If subregions(base).seq(j).num_ent_in_seq < 1 Then Continue For
                j2 = j2 + 1
                subregions(base).seq(j2).num_ent_in_seq = subregions(base).seq(j).num_ent_in_seq
                subregions(base).seq(j2).CheckMemory()
                For m = 1 To subregions(base).seq(j2).num_ent_in_seq
                    StrCpy(subregions(base).seq(j2).ent_s_name(m), subregions(base).seq(j).ent_s_name(m))
                Next m
                StrCpy(subregions(base).seq(j2).name, subregions(base).seq(j).name)
            Next j
            subregions(base).nseq = j2
            subregions(base).CheckMemorySeq()
        Next base

        '----------------------------------------------------------------------
        '
        '  Create special sequences for circuits that consist of virtual
        '  entities ( remove virtual entities )      =======================
        '
        For base = 1 To num_subregions
            ' Splitting by connectivity: the first entity of a sequence is marked negative, and
            ' each later one is negated if it shares an end point with an earlier negative one.
            ' Example: A(1-2), B(2-3), C(7-8) in that order leave A and B negative and C positive,
            ' so C moves to a new sequence. Sequences appended here lie beyond ip_is and are not
            ' examined in this pass.
            ip_is = subregions(base).nseq
            For i = 1 To ip_is
                first_ip = subregions(base).seq(i).num_ent_in_seq
                ' A sequence of fewer than two entities has nothing to split.
                If first_ip < 2 Then GoTo next_circuit
                ReDim signed_ent(first_ip + 1)
                For j = 1 To first_ip
                    StrCpy(t, subregions(base).seq(i).ent_s_name(j))
                    signed_ent(j) = find_entity_number(t, num_entities, entities)
                Next j
                signed_ent(1) = -signed_ent(1)
                '--------------------------------------------------------
                For j = 2 To first_ip
                    ' A single forward pass: entity j can only join through an entity listed
                    ' before it.
                    For k = 1 To j - 1
                        If signed_ent(k) <= 0 AndAlso (ip_start(Math.Abs(signed_ent(k))) = ip_start(Math.Abs(signed_ent(j))) _
                            Or ip_end(Math.Abs(signed_ent(k))) = ip_start(Math.Abs(signed_ent(j))) _
                            Or ip_start(Math.Abs(signed_ent(k))) = ip_end(Math.Abs(signed_ent(j))) _
                            Or ip_end(Math.Abs(signed_ent(k))) = ip_end(Math.Abs(signed_ent(j)))) Then
                            signed_ent(j) = -signed_ent(j) : Exit For
                        End If
                    Next k
                Next j
                '--------------------------------------------------------
                For j = 1 To first_ip
                    If signed_ent(j) > 0 Then GoTo skip_circ_with_Lmin_pnts
                Next j
                GoTo skip_circ_with_virt_ent
skip_circ_with_Lmin_pnts:
                k = subregions(base).seq(i).num_ent_in_seq
                k = 0
                ' A new "S^p" sequence, numbered with the next total_sea value, receives the
                ' positive entities. The negative ones are written back to the front of sequence i
                ' in their original order, and both counts are set afterwards.
                subregions(base).nseq = subregions(base).nseq + 1
                subregions(base).CheckMemorySeq()
                '--------------------------------------------------------
                StrCpy(subregions(base).seq(subregions(base).nseq).name, "S^p" & AddZerosInString(total_sea + 1, 5))
                total_sea = total_sea + 1
                l = subregions(base).seq(subregions(base).nseq).num_ent_in_seq
                l = 0
                For j = 1 To first_ip
                    If signed_ent(j) < 0 Then
                        k = k + 1
                        StrCpy(subregions(base).seq(i).ent_s_name(k), entities(Math.Abs(signed_ent(j))).name)
                    Else
                        l = l + 1
                        StrCpy(subregions(base).seq(subregions(base).nseq).ent_s_name(l), entities(Math.Abs(signed_ent(j))).name)
                    End If
                Next j
                subregions(base).seq(subregions(base).nseq).num_ent_in_seq = l
                subregions(base).seq(i).num_ent_in_seq = k
skip_circ_with_virt_ent:
                ReDim signed_ent(0)
next_circuit:
            Next i
        Next base
        messegef(" recholes() complete.\n")
        GoTo announce_completion

return_false:
        success = False

announce_completion:
        ' Both the success and the failure path release the Static working arrays before the
        ' result is returned.
        ReDim pn(0), chain_start_point(0), seq(0)
        ReDim xy(0), signed_ent(0), boundary_ent(0), cp(0), sewn(0), xy_hole(0)
        recognize_holes = success

    End Function
End Module
