' Splits each center-point circular arc into a chain of straight line entities and rewrites the
' subregion entity and sequence lists to name the new pieces. arcs first calls service1 and then
' preprocess_T_points_close_to_arcs, stopping with False if either fails. For each arc it walks
' new points counterclockwise around the circle, turns the arc entity into the first line and
' appends the rest, naming points and lines with AddZerosInString. A second pass moves S- and
' H-sequences ahead of earlier E-sequences. A last pass restores every original_name from the copy
' the preprocessing left in original_name_save.
Imports CybeVo
Imports CybeVo.modORI_SAVE
Imports CybeVo.modT_CDTE

Module modARCS

    ''' <summary>
    ''' Holds message text on the error paths, and serves as scratch space while two sequence names
    ''' are swapped in the reordering pass.
    ''' </summary>
    Dim MsgS As String

    ''' <summary>
    ''' Left-pads the decimal form of Number with zeros up to TotalLength characters, e.g. 42 with
    ''' length 5 gives "00042"; a number already at or over that length comes back unchanged.
    ''' </summary>
    Function AddZerosInString(ByRef Number As Integer, ByRef TotalLength As Integer) As String
        Dim i As Integer, T1 As String
        ' Str puts a leading space before a non-negative number, so Trim is needed or the padding
        ' count would be one short.
        T1 = Trim$(Str(Number))
        Dim RR As Integer = Len(T1)
        For i = 1 To TotalLength - RR
            T1 = "0" & T1
        Next i
        AddZerosInString = T1
    End Function 'AddZerosInString(Number, TotalLength)

    ''' <summary>
    ''' Returns True on success. Works in place on the ByRef arrays and counts, appending points and
    ''' entities past num_points and num_entities without resizing, so the arrays must already have
    ''' room for every generated piece.
    ''' </summary>
    Function arcs(ByRef cad_or_standard As Type_Input_Format, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef outfile As String, ByRef problem_name As String, ByRef constant_or_linear As Type_Step, ByRef dense_or_sparse As Type_Interior, ByRef fast_or_rigorous As Type_Speed_Option) As Boolean
        ' Static locals keep their values from one call to the next; the ones that must start
        ' fresh are reset below.
        Static seg_douv As Double
        Static begin_pt As Integer, inter_center_pt As Integer, endpoint As Integer
        Static radius_circle As Double
        Static angle As Double
        Static index As Integer
        Static theta_min As Double
        Static theta_max_radius As Double
        Static start_entity As Integer
        Static arc_length As Double
        Static step_size As Double
        Static ent_tTp_end As Integer
        Static total_arc_segs As Integer
        Static num_segments As Integer
        Static total_segments As Integer
        Static newi0 As Integer
        Static icircseg As Integer
        Static iscno As Integer
        Static num_ent_in_seq_j3 As Integer
        Static num_e As Integer
        Static j As Integer
        Static ncb As Integer '  used in for, do, while loops
        Static nrgb As Integer '  used in for, do, while loops
        Static nsegi1 As Integer '  used in for, do, while loops
        Static iseg As Integer '  used in for, do, while loops
        Static Xmin As Double, Xmax As Double, Ymin As Double, Ymax As Double
        Static Dist_min As Double
        Static epsilonr_default As Double
        Static arcs_ok As Boolean
        arcs_ok = True
        num_segments = 0
        If (modARCSERV1.service1(num_points, points, num_entities, entities, Xmin, Xmax, Ymin, Ymax, Dist_min) = False) Then
            messegef("Unsuccessful return from service1() to arcs()\n")
            arcs_ok = False
            arcs = arcs_ok
            Exit Function
        End If
        If (modARCSERV2.preprocess_T_points_close_to_arcs(cad_or_standard, num_points, points, num_entities, entities, num_subregions, subregions, Xmin, Xmax, Ymin, Ymax, Dist_min) = False) Then
            messegef("\n Unsuccessful return from preprocess_T_points_close_to_arcs()\n to arcs().\n")
            arcs_ok = False
            arcs = arcs_ok
            Exit Function
        End If
        '  Keep original num_entities
        total_segments = num_entities
        Dim rdum As Double = 10000#
        ' Relative tolerance, measured against the radius, that decides when a generated point has
        ' reached the arc's end point.
        epsilonr_default = rdum * sqrt(DBL_EPSILON)
        For start_entity = 1 To total_segments
            ' Entities that are not arcs skip both the splitting and the subregion update below.
            If (entities(start_entity).Entity_Type <> Enum_Entity_Type.CWA_ENTITY) And (entities(start_entity).Entity_Type <> Enum_Entity_Type.CCWA_ENTITY) Then GoTo break2
            If (entities(start_entity).Circle_Definition = Enum_Circle_Definition.center_point) Then
                ' For a clockwise arc the end points are swapped, so the walk below always runs
                ' counterclockwise from begin_pt to endpoint.
                If entities(start_entity).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Then
                    begin_pt = entities(start_entity).ip_start
                Else
                    begin_pt = entities(start_entity).ip_end
                End If
                If entities(start_entity).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Then
                    endpoint = entities(start_entity).ip_end
                Else
                    endpoint = entities(start_entity).ip_start
                End If
                inter_center_pt = entities(start_entity).ip_center
                radius_circle = entities(start_entity).radius
                ' The angle from d_angle times the radius is stored as the arc length before
                ' assign_steps reads it.
                angle = d_angle(points(inter_center_pt).x, points(inter_center_pt).y, points(begin_pt).x, points(begin_pt).y, points(endpoint).x, points(endpoint).y)
                arc_length = angle * radius_circle
                entities(start_entity).ent_len = arc_length
                entities(start_entity).radius = radius_circle
                ' assign_steps fills in the entity's step_size and num_segments, which are read
                ' straight after.
                modARCSERV1.assign_steps(start_entity, entities, Xmin, Xmax, Ymin, Ymax)
                step_size = entities(start_entity).step_size
                total_arc_segs = entities(start_entity).num_segments
                ' Angle advanced per generated point; for example, step_size 0.5 on radius 2 gives
                ' 0.5 radians.
                seg_douv = 2.0# * step_size / radius_circle
                ' Starting angle of begin_pt about the center; adding seg_douv to it moves
                ' counterclockwise.
                theta_min = modD_ANGLE.Atan2(points(begin_pt).y - points(inter_center_pt).y, points(begin_pt).x - points(inter_center_pt).x)
                index = 0
                ' Keeps adding points on the circle until one lies within epsilonr_default times
                ' the radius of endpoint; that last point duplicates endpoint.
                Do
                    index = index + 1
                    num_points = num_points + 1
                    num_segments = num_segments + 1
                    points(num_points).x = points(inter_center_pt).x + radius_circle * Math.Cos(theta_min + index * seg_douv)
                    points(num_points).y = points(inter_center_pt).y + radius_circle * Math.Sin(theta_min + index * seg_douv)
                    ' Coordinates this close to zero are set to exactly zero.
                    If Math.Abs(points(num_points).x) < 2.22044604925031E-15 Then points(num_points).x = 0.0#
                    If Math.Abs(points(num_points).y) < 2.22044604925031E-15 Then points(num_points).y = 0.0#
                    ' Point names carry the running num_segments count, which goes on across all
                    ' arcs in one call and restarts at zero on each call.
                    points(num_points).name = CType("P#a" & AddZerosInString(num_segments, 5), Char())
                    theta_max_radius = Hypot(points(num_points).y - points(endpoint).y, points(num_points).x - points(endpoint).x)
                Loop While (theta_max_radius / radius_circle) > epsilonr_default
                ' Drops the final generated point, which sits on endpoint, leaving index as the
                ' number of interior points. For example, with num_points 10, points 11 to 14 are
                ' made, 14 is dropped, num_points becomes 13 and index 3.
                num_points = num_points - 1
                num_segments = num_segments - 1
                index = index - 1
                ent_tTp_end = start_entity
                ' No interior point fits, so the arc becomes one line between its existing end
                ' points, named after the entity's own index.
                If index = 0 Then
                    entities(ent_tTp_end).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                    entities(ent_tTp_end).name = CType("L#s" & AddZerosInString(ent_tTp_end, 5), Char())
                    entities(ent_tTp_end).ratio = -1.0#
                    ' The arc's step size is carried over, enlarged by a relative
                    ' sqrt(DBL_EPSILON).
                    entities(ent_tTp_end).step_size = step_size * (1.0# + sqrt(DBL_EPSILON))
                    entities(ent_tTp_end).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                Else
                    ' The arc entity itself becomes the first line, from begin_pt to the first new
                    ' point; in the example, num_points - index + 1 = 13 - 3 + 1 = 11.
                    entities(ent_tTp_end).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                    StrCpy(entities(ent_tTp_end).start_point, points(begin_pt).name)
                    entities(ent_tTp_end).ip_start = begin_pt
                    StrCpy(entities(ent_tTp_end).end_point, points(num_points - index + 1).name)
                    entities(ent_tTp_end).ip_end = num_points - index + 1
                    StrCpy(entities(ent_tTp_end).name, points(entities(ent_tTp_end).ip_end).name)
                    entities(ent_tTp_end).name = CType("L#" & New String(entities(ent_tTp_end).name), Char())
                    entities(ent_tTp_end).ratio = -1.0#
                    entities(ent_tTp_end).step_size = step_size * (1.0# + sqrt(DBL_EPSILON))
                    entities(ent_tTp_end).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    ' Appends one line per interior point: in the example 11 to 12, 12 to 13 and
                    ' 13 to endpoint, so index new entities close the chain at the existing
                    ' endpoint.
                    For iseg = 1 To index
                        num_entities = num_entities + 1
                        num_e = num_entities
                        entities(num_e).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                        StrCpy(entities(num_e).start_point, points(num_points - index + iseg).name)
                        entities(num_e).ip_start = num_points - index + iseg
                        If iseg < index Then
                            StrCpy(entities(num_e).end_point, points(num_points - index + iseg + 1).name)
                            entities(num_e).ip_end = num_points - index + iseg + 1
                        Else
                            StrCpy(entities(num_e).end_point, points(endpoint).name)
                            entities(num_e).ip_end = endpoint
                        End If
                        ' The new pieces take the arc's original names, and the closing pass
                        ' copies original_name_save back into original_name.
                        StrCpy(entities(num_e).original_name, entities(start_entity).original_name)
                        StrCpy(entities(num_e).original_name_save, entities(start_entity).original_name_save)
                        StrCpy(entities(num_e).name, points(entities(num_e).ip_end).name)
                        entities(num_e).name = CType("L#" & New String(entities(num_e).name), Char())
                        ' The closing piece ends on an existing point, so it takes its start
                        ' point's name instead, read from the previous piece's end, with an "L#e"
                        ' prefix.
                        If iseg = index Then
                            If index > 1 Then
                                StrCpy(entities(num_e).name, points(entities(num_e - 1).ip_end).name)
                            ElseIf index = 1 Then
                                StrCpy(entities(num_e).name, points(entities(ent_tTp_end).ip_end).name)
                            Else
                                messegef(MsgS)
                                arcs_ok = False
                                arcs = arcs_ok
                                Exit Function
                            End If
                            entities(num_e).name = CType("L#e" & New String(entities(num_e).name), Char())
                        End If
                        entities(num_e).ratio = -1.0#
                        entities(num_e).step_size = step_size * (1.0# + sqrt(DBL_EPSILON))
                        entities(num_e).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                        ' The lines keep the arc's radius and center.
                        entities(num_e).radius = entities(ent_tTp_end).radius
                        entities(num_e).ip_center = entities(ent_tTp_end).ip_center
                        StrCpy(entities(num_e).cd_point, entities(ent_tTp_end).cd_point)
                        entities(num_e).ip_center = entities(ent_tTp_end).ip_center
                    Next iseg
                End If
                ' Kept apart from index because index is reused as a loop variable in the
                ' subregion update.
                icircseg = index
            Else
                ' Only center_point arcs are handled; any other circle definition fails the call.
                Select Case entities(start_entity).Circle_Definition
                    Case Else
                        '  Not coded yet
                        messegef(MsgS)
                        arcs_ok = False
                        arcs = arcs_ok
                        Exit Function
                End Select
            End If
            ' newi0 + 1 through num_entities are the entities just appended for this arc.
            newi0 = num_entities - icircseg
            For nrgb = 1 To num_subregions
                ncb = subregions(nrgb).num_ent_in_reg
                ' ncb was read before any names are appended, so new entries are not scanned
                ' again.
                For iseg = 1 To ncb
                    ' strcmp returning False means the names are equal. The region entry naming
                    ' the arc is renamed to the arc's new line name, and each appended piece is
                    ' added to the same region.
                    If (strcmp(entities(ent_tTp_end).original_name, subregions(nrgb).ent_name(iseg)) = False) Then
                        StrCpy(subregions(nrgb).ent_name(iseg), entities(ent_tTp_end).name)
                        If icircseg >= 1 Then
                            For index = 1 To icircseg
                                num_e = newi0 + index
                                subregions(nrgb).num_ent_in_reg = subregions(nrgb).num_ent_in_reg + 1
                                subregions(nrgb).CheckMemoryEnt()
                                StrCpy(subregions(nrgb).ent_name(subregions(nrgb).num_ent_in_reg), entities(num_e).name)
                            Next index
                        End If
                    End If
                Next iseg
                j = subregions(nrgb).nseq
                For nsegi1 = 1 To j
                    num_ent_in_seq_j3 = subregions(nrgb).seq(nsegi1).num_ent_in_seq
                    For iseg = 1 To num_ent_in_seq_j3
                        If (strcmp(entities(ent_tTp_end).original_name, subregions(nrgb).seq(nsegi1).ent_s_name(iseg)) = False) Then
                            StrCpy(subregions(nrgb).seq(nsegi1).ent_s_name(iseg), entities(ent_tTp_end).name)
                            If icircseg >= 1 Then
                                ' In STANDARD input, and in CAD input for sequences whose names do
                                ' not start with "E", the pieces are appended to the matching
                                ' sequence.
                                If (cad_or_standard = Type_Input_Format.STANDARD) Or ((cad_or_standard = Type_Input_Format.CAD) And (Left(subregions(nrgb).seq(nsegi1).name, 1) <> "E")) Then
                                    For index = 1 To icircseg
                                        num_e = newi0 + index
                                        subregions(nrgb).seq(nsegi1).num_ent_in_seq = subregions(nrgb).seq(nsegi1).num_ent_in_seq + 1
                                        subregions(nrgb).seq(nsegi1).CheckMemory()
                                        StrCpy(subregions(nrgb).seq(nsegi1).ent_s_name(subregions(nrgb).seq(nsegi1).num_ent_in_seq), entities(num_e).name)
                                    Next index
                                ElseIf (cad_or_standard = Type_Input_Format.CAD) And (Left(subregions(nrgb).seq(nsegi1).name, 1) = "E") Then
                                    ' A CAD E-sequence keeps only the first piece; the other
                                    ' pieces go into a new sequence appended to the region.
                                    subregions(nrgb).nseq = subregions(nrgb).nseq + 1
                                    iscno = 0
                                    subregions(nrgb).CheckMemorySeq()
                                    For index = 1 To icircseg
                                        num_e = newi0 + index
                                        iscno = iscno + 1
                                        StrCpy(subregions(nrgb).seq(subregions(nrgb).nseq).ent_s_name(iscno), entities(num_e).name)
                                    Next index
                                    subregions(nrgb).seq(subregions(nrgb).nseq).num_ent_in_seq = iscno
                                    subregions(nrgb).seq(subregions(nrgb).nseq).CheckMemory()
                                    ' The new sequence is named "Sa" plus the entity count padded
                                    ' to six digits.
                                    subregions(nrgb).seq(subregions(nrgb).nseq).name = "Sa" & AddZerosInString(num_entities, 6)
                                Else
                                    ' Reached only when the input format is neither STANDARD nor
                                    ' CAD.
                                    messegef("\nOne or two possible input data error(s) detected in arcs.c :\n - input data FORMAT must be either  STANDARD or CAD:\n - E-entities are permitted in CAD-format only.\n")
                                    arcs_ok = False
                                    arcs = arcs_ok
                                    Exit Function
                                End If
                            End If
                        End If
                    Next iseg
                Next nsegi1
            Next nrgb
break2:
        Next start_entity
        Dim LalG As Integer
        ' Reordering pass: in each region, an S- or H-sequence trades places with each E-sequence
        ' found before it.
        For start_entity = 1 To num_subregions
            LalG = subregions(start_entity).nseq
            For nrgb = 1 To LalG
                If (Left(subregions(start_entity).seq(nrgb).name, 1) = "S") Or (Left(subregions(start_entity).seq(nrgb).name, 1) = "H") Then
                    For index = 1 To nrgb - 1
                        If (Left(subregions(start_entity).seq(index).name, 1) = "E") Then
                            ' Names are swapped through MsgS, and the S/H entity names are copied
                            ' into the earlier slot.
                            StrCpy(MsgS, subregions(start_entity).seq(index).name)
                            StrCpy(subregions(start_entity).seq(index).name, subregions(start_entity).seq(nrgb).name)
                            StrCpy(subregions(start_entity).seq(nrgb).name, MsgS)
                            ' The E-sequence is carried to the later slot as a single entity, its
                            ' first.
                            StrCpy(MsgS, subregions(start_entity).seq(index).ent_s_name(1))
                            num_ent_in_seq_j3 = subregions(start_entity).seq(nrgb).num_ent_in_seq
                            For nsegi1 = 1 To num_ent_in_seq_j3
                                StrCpy(subregions(start_entity).seq(index).ent_s_name(nsegi1), subregions(start_entity).seq(nrgb).ent_s_name(nsegi1))
                            Next nsegi1
                            subregions(start_entity).seq(nrgb).num_ent_in_seq = 1
                            subregions(start_entity).seq(nrgb).CheckMemory()
                            StrCpy(subregions(start_entity).seq(nrgb).ent_s_name(1), MsgS)
                            subregions(start_entity).seq(index).num_ent_in_seq = num_ent_in_seq_j3
                            subregions(start_entity).seq(index).CheckMemory()
                        End If
                    Next index
                End If
            Next nrgb
        Next start_entity
        ' Undoes the renaming done in preprocess_T_points_close_to_arcs, so original_name again
        ' holds the name it had before the preprocessing.
        For start_entity = 1 To num_entities
            StrCpy(entities(start_entity).original_name, entities(start_entity).original_name_save)
        Next start_entity
        arcs = arcs_ok
    End Function 'arcs(cad_or_standard, num_points, points(), num_entities, entities(), num_subregions, subregions(), outfile, problem_name, constant_or_linear, dense_or_sparse, fast_or_rigorous)
End Module
