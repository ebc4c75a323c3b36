' Finds T-named points that lie on a circular arc, splits each such arc at the point, and keeps
' subregion entity lists in step with the split. preprocess_T_points_close_to_arcs checks each T
' point against each CWA/CCWA entity. A point on the circle inside the arc's angular range becomes
' a new Pbt point, the arc is cut into two CCWA pieces, and modify_subregions_arcserv2 adds the
' new piece wherever the old one is listed. A point in range but off the circle only caps the
' arc's step size, unless it is nearer than dist_min, which fails the call. At the end each
' entity's original_name moves to original_name_save and takes the current name, which
' modARCS.arcs matches against and later restores.
Imports CybeVo
Imports CybeVo.modORI_SAVE
Imports CybeVo.modT_CDTE

Module modARCSERV2

    ''' <summary>
    ''' Used as the message text on the failure paths.
    ''' </summary>
    Dim MsgS As String

    ''' <summary>
    ''' Returns False when a T point falls too close to an arc, or an arc's chord is shorter than
    ''' dist_min, or the subregion update fails. Points and entities are appended without resizing
    ''' the arrays.
    ''' </summary>
    Public Function preprocess_T_points_close_to_arcs(ByRef cad_or_standard As Type_Input_Format, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef Xmin As Double, ByRef Xmax As Double, ByRef Ymin As Double, ByRef Ymax As Double, ByRef dist_min As Double) As Boolean
        '  This fuction looks for "T- points close to an entity" in [input.dat].
        Dim begin_pt As Integer
        ' End angle of the arc, start angle plus span; it can exceed 2 pi when the arc crosses the
        ' positive x direction.
        Dim b_minp1 As Double
        Dim sita_t_angle As Double
        Dim sita_arc_temp As Double
        ' True when the T point's angle lies within the arc's counterclockwise range.
        Dim TinACCW_interval As Boolean
        Dim dist_temp As Double
        Dim inter_center_pt As Integer, endpoint As Integer
        Dim ent_len As Double
        Dim rTtemp As Double
        Dim Temp As Double
        Dim xtemp As Double
        Dim yytemp As Double
        Dim arc_length As Double
        Dim step_with_sign As Double
        Dim step_size As Double
        Dim radius As Double
        Dim i As Integer
        Dim j As Integer '  used in for, do, while loops
        Dim Dist_TtoArcPts_max As Double
        preprocess_T_points_close_to_arcs = True
        For i = 1 To num_points
            ' Only points whose name starts with "T" are tested.
            If Left(points(i).name, 1) <> "T" Then GoTo break1
            ' The upper bound is read once per T point, so a piece split off during this T point
            ' is not rechecked against it, while later T points do see it.
            For j = 1 To num_entities
                If (entities(j).Entity_Type <> Enum_Entity_Type.CWA_ENTITY) And (entities(j).Entity_Type <> Enum_Entity_Type.CCWA_ENTITY) Then GoTo break2
                inter_center_pt = entities(j).ip_center
                radius = entities(j).radius
                Temp = points(i).y - points(inter_center_pt).y
                xtemp = points(i).x - points(inter_center_pt).x
                ' Distance from the arc's center to the T point.
                dist_temp = Hypot(Temp, xtemp)
                ' Angle of the T point about the center, measured from the direction of the
                ' positive x axis.
                sita_t_angle = d_angle(points(inter_center_pt).x, points(inter_center_pt).y, points(inter_center_pt).x + 1000.0#, points(inter_center_pt).y, points(i).x, points(i).y)
                ' For a clockwise arc the end points are swapped so the range below runs
                ' counterclockwise from begin_pt.
                If entities(j).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Then
                    begin_pt = entities(j).ip_start
                Else
                    begin_pt = entities(j).ip_end
                End If
                If entities(j).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Then
                    endpoint = entities(j).ip_end
                Else
                    endpoint = entities(j).ip_start
                End If
                arc_length = d_angle(points(inter_center_pt).x, points(inter_center_pt).y, points(begin_pt).x, points(begin_pt).y, points(endpoint).x, points(endpoint).y)
                sita_arc_temp = d_angle(points(inter_center_pt).x, points(inter_center_pt).y, points(inter_center_pt).x + 1000.0#, points(inter_center_pt).y, points(begin_pt).x, points(begin_pt).y)
                ' Example of a range that wraps: start 5.5 with span 1.5 ends at 7.0, so a T point
                ' at 0.3 is inside because 0.3 <= 7.0 - 2 pi (about 0.717).
                b_minp1 = sita_arc_temp + arc_length
                TinACCW_interval = False
                '  dist_temp above is = dist(center-T-point)
                If (b_minp1 <= 6.283185307179586) And (sita_t_angle >= sita_arc_temp) And (sita_t_angle <= b_minp1) Then TinACCW_interval = True
                If (b_minp1 > 6.283185307179586) And ((sita_t_angle >= sita_arc_temp) Or (sita_t_angle <= b_minp1 - 6.283185307179586)) Then TinACCW_interval = True
                If TinACCW_interval = True Then
                    Temp = points(endpoint).y - points(begin_pt).y
                    xtemp = points(endpoint).x - points(begin_pt).x
                    ' An arc whose end points lie closer than dist_min fails the call.
                    If Hypot(Temp, xtemp) < dist_min Then
                        messegef(MsgS)
                        preprocess_T_points_close_to_arcs = False
                        Exit Function
                    End If
                    ' Radial offset of the T point relative to the radius; below 10 *
                    ' sqrt(DBL_EPSILON) the point counts as lying on the arc.
                    rTtemp = Math.Abs(dist_temp - radius) / radius
                    If rTtemp < 10 * sqrt(DBL_EPSILON) Then
                        '              ' Note: ent_len may be changed below
                        xtemp = points(inter_center_pt).x + radius * Math.Cos(sita_t_angle)
                        yytemp = points(inter_center_pt).y + radius * Math.Sin(sita_t_angle)
                    Else
                        ' Off the circle, the radial gap is the T point's distance to the arc; a
                        ' gap below dist_min fails the call, and a larger one only limits the step
                        ' size.
                        Dist_TtoArcPts_max = Math.Abs(dist_temp - radius)
                        If Dist_TtoArcPts_max < dist_min Then
                            messegef(MsgS)
                            preprocess_T_points_close_to_arcs = False
                            Exit Function
                        Else
                            GoTo label
                        End If
                    End If
                    ' The split point becomes a new "Pbt" point, and it and the T point record
                    ' each other's index in iTP.
                    num_points = num_points + 1
                    points(num_points).name = CType("Pbt" & AddZerosInString(num_points, 5), Char())
                    points(num_points).x = xtemp
                    points(num_points).y = yytemp
                    points(num_points).iTP = i
                    points(i).iTP = num_points
                    ' Entity j becomes the first piece, counterclockwise from begin_pt to the
                    ' split point, whatever its direction was before.
                    entities(j).Entity_Type = Enum_Entity_Type.CCWA_ENTITY
                    entities(j).ip_start = begin_pt
                    StrCpy(entities(j).start_point, points(begin_pt).name)
                    entities(j).ip_end = num_points
                    StrCpy(entities(j).end_point, points(num_points).name)
                    ent_len = d_angle(points(inter_center_pt).x, points(inter_center_pt).y, points(begin_pt).x, points(begin_pt).y, xtemp, yytemp) * radius
                    entities(j).ent_len = ent_len
                    entities(j).radius = radius
                    ' Steps are assigned for the shortened length just stored.
                    Call assign_steps(j, entities, Xmin, Xmax, Ymin, Ymax)
                    step_with_sign = entities(j).step_with_sign
                    step_size = entities(j).step_size
                    entities(j).ratio = -1.0#
                    ' The second piece, named "Cbt", runs counterclockwise from the split point to
                    ' the old endpoint with the same center, radius and step size.
                    num_entities = num_entities + 1
                    entities(num_entities).name = CType("Cbt" & AddZerosInString(num_entities, 5), Char())
                    StrCpy(entities(num_entities).original_name, entities(j).original_name)
                    entities(num_entities).ip_end = endpoint
                    StrCpy(entities(num_entities).end_point, points(endpoint).name)
                    entities(num_entities).ip_start = num_points
                    StrCpy(entities(num_entities).start_point, points(num_points).name)
                    entities(num_entities).ip_center = inter_center_pt
                    StrCpy(entities(num_entities).cd_point, points(inter_center_pt).name)
                    entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    entities(num_entities).step_size = entities(j).step_size
                    entities(num_entities).Circle_Definition = Enum_Circle_Definition.center_point
                    entities(num_entities).Entity_Type = Enum_Entity_Type.CCWA_ENTITY
                    entities(num_entities).ratio = -1.0#
                    entities(num_entities).radius = radius
                    ' Its length is the whole arc length minus the first piece.
                    entities(num_entities).ent_len = arc_length * radius - ent_len
                    ' Adds the new piece to every region and sequence that lists entity j.
                    If modify_subregions_arcserv2(j, cad_or_standard, num_entities, entities, num_subregions, subregions) = False Then
                        messegef("Unsuccessful return from  modify_subregions_arcserv2() to\n preprocess_T_points_close_to_arcs().\n")
                        preprocess_T_points_close_to_arcs = False
                        Exit Function
                    End If
                    ' Moves on to the next entity, so one T point can split several arcs and the
                    ' step cap below is skipped.
                    Continue For
label:
                    ' Limits the arc's step so that it is no larger than its distance to the T
                    ' point.
                    If entities(j).step_size > Dist_TtoArcPts_max Then
                        entities(j).step_size = Dist_TtoArcPts_max
                        entities(j).step_max = Dist_TtoArcPts_max
                    End If
                End If
break2:
            Next j
break1:
        Next i
        ' Saves each current original_name and replaces it with the entity's name; modARCS.arcs
        ' matches regions by this value and restores the saved one at its end.
        For j = 1 To num_entities
            StrCpy(entities(j).original_name_save, entities(j).original_name)
            StrCpy(entities(j).original_name, entities(j).name)
        Next j

    End Function 'preprocess_T_points_close_to_arcs(cad_or_standard, num_points, points(), num_entities, entities(), num_subregions, subregions())

    ''' <summary>
    ''' Adds entity num_entities, the piece just created, next to entity i wherever i is named in a
    ''' region's entity list or sequences. Returns False only when the input format is neither
    ''' STANDARD nor CAD.
    ''' </summary>
    Private Function modify_subregions_arcserv2(ByRef i As Integer, ByRef cad_or_standard As Type_Input_Format, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        Dim num_e As Integer
        Dim k As Integer
        Dim j As Integer
        Dim iseg As Integer '  used in for, do, while loops
        Dim sh As Integer '  used in for, do, while loops
        modify_subregions_arcserv2 = True
        iseg = num_subregions
        sh = 1
        Do While sh <= iseg
            ' Counts are read before appending, so names added during this scan are not matched
            ' again.
            k = subregions(sh).num_ent_in_reg
            j = 1
            Do While j <= k
                ' strcmp returning False means the names are equal.
                If (strcmp(entities(i).name, subregions(sh).ent_name(j)) = False) Then
                    subregions(sh).num_ent_in_reg = subregions(sh).num_ent_in_reg + 1
                    subregions(sh).CheckMemoryEnt()
                    StrCpy(subregions(sh).ent_name(subregions(sh).num_ent_in_reg), entities(num_entities).name)
                End If
                j = j + 1
            Loop
            k = subregions(sh).nseq
            j = 1
            Do While j <= k
                Dim num_ent_in_seq As Integer = subregions(sh).seq(j).num_ent_in_seq
                num_e = 1
                Do While num_e <= num_ent_in_seq
                    If (strcmp(entities(i).name, subregions(sh).seq(j).ent_s_name(num_e)) = False) Then
                        ' In STANDARD input, and in CAD sequences not starting with "E", the piece
                        ' joins the matching sequence.
                        If (cad_or_standard = Type_Input_Format.STANDARD) Or ((cad_or_standard = Type_Input_Format.CAD) And (Left(subregions(sh).seq(j).name, 1) <> "E")) Then
                            subregions(sh).seq(j).num_ent_in_seq = subregions(sh).seq(j).num_ent_in_seq + 1
                            subregions(sh).seq(j).CheckMemory()
                            StrCpy(subregions(sh).seq(j).ent_s_name(subregions(sh).seq(j).num_ent_in_seq), entities(num_entities).name)
                        ElseIf (cad_or_standard = Type_Input_Format.CAD) And (Left(subregions(sh).seq(j).name, 1) = "E") Then
                            ' A CAD E-sequence is left as it is, and the new piece gets a
                            ' one-entity sequence of its own at the end of the region.
                            subregions(sh).nseq = subregions(sh).nseq + 1
                            StrCpy(subregions(sh).seq(subregions(sh).nseq).ent_s_name(1), entities(num_entities).name)
                            subregions(sh).seq(subregions(sh).nseq).num_ent_in_seq = 1
                            subregions(sh).seq(subregions(sh).nseq).CheckMemory()
                            ' The new sequence is named "Ebt" plus the entity count padded to five
                            ' digits.
                            subregions(sh).seq(subregions(sh).nseq).name = "Ebt" & AddZerosInString(num_entities, 5)
                        Else
                            ' Reached only when the input format is neither STANDARD nor CAD.
                            messegef("\nOne or two possible input data error(s) detected in arcs.c :\n - input data FORMAT must be either STANDARD or CAD:\n - E-entities are permitted in CAD-format only.\n")
                            modify_subregions_arcserv2 = False
                            Exit Function
                        End If
                    End If
                    num_e = num_e + 1
                Loop
                j = j + 1
            Loop
            sh = sh + 1
        Loop
    End Function 'modify_subregions_arcserv2(ent_tTp_end, cad_or_standard, num_entities, entities(), num_subregions, subregions())
End Module
