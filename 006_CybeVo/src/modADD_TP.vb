''' <summary>
''' Cuts short pieces off boundary entities next to T points. identify_T_points pairs each ordinary
''' point with a point whose name starts with "T" that sits at the same place or is already linked
''' to it through iTP, and records the entities ending there in the module-level ptbp table.
''' add_TP_points walks that table: each listed entity either has its step lowered or loses a piece
''' of length rad at that point, and the new line entity is threaded into every subregion's entity
''' list, counter-clockwise order and sequences. Loop counters and buffers are module fields shared
''' by both routines, and release_add_TP_points shrinks the buffers afterwards.
''' </summary>
Module modADD_TP
''' <summary>
''' Upper bound used to size the fixed adjacency arrays of Type_PTBP in Initialize.
''' </summary>
Public Const MAX_ADJ_ENT As Short = 30

    'Longs and doubles:
    Dim i As Integer
    Dim j As Integer
    Dim jj As Integer
    Dim ie As Integer
        Dim is_local As Integer
        Dim je As Integer
        Dim first_point_entity As Integer
        Dim end_point_entity As Integer
        Dim ise As Integer
    Dim istart_point As Integer
    Dim iend_point As Integer
        Dim innodes As Integer
    Dim iseed As Integer
    Dim step_size As Double
    Dim new_rad As Double
        Dim ang As Double
    Dim angle As Double
    Dim flag_good_ok As Boolean

    Dim iT1 As Integer
    Dim iT2 As Integer
    Dim iet As Integer
    Dim le1 As Integer
    Dim le2 As Integer


    ''' <summary>
    ''' Scratch copy of one subregion's signed counter-clockwise order. It is needed because that
    ''' order is rewritten in place while insertions shift the old entries right.
    ''' </summary>
    Dim ibuffer As Integer() 'orientation "less negative " of adjactent entities + ient
    Dim firstTime As Boolean

    ''' <summary>
    ''' Shrinks ptbp and ibuffer back to a single slot once splitting is done; add_TP_points grows
    ''' them again on its next call.
    ''' </summary>
    Public Sub release_add_TP_points()
        firstTime = False
        ReDim ptbp(0)
        ReDim ibuffer(0)
    End Sub
    Public Sub add_TP_points(ByRef Dist_T_Min As Double, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef con_lin_auto As Type_Step, ByRef i_new_point As Integer, ByRef i_new_segment As Integer, ByRef i_new_boundent As Integer, ByRef at_least_one_point_processed As Boolean)
        Dim ik As Integer
        Dim i_ent_s As Integer

        ' ptbp is indexed by point number and ibuffer by position in a subregion's boundary order,
        ' so both must be large enough before identify_T_points and the split loop index them.
        ReDim Preserve ptbp(MAX_POINTS + 1)
        ReDim Preserve ibuffer(MAX_ENTITIES_PER_BOUNDARY + 10)
        firstTime = True
        flag_good_ok = True
        ' Set True as soon as any point is flagged, even if none of its entities ends up being
        ' cut.
        at_least_one_point_processed = False

        ' Identify_T_Points:
        identify_T_points(Dist_T_Min, num_points, points, ptbp, num_entities, entities1)

        ' Add T Points
        For i = 1 To num_points
            ' A flagged point takes its step and radius from the T point that identify_T_points
            ' stored in ptbp(i).iT.
            If (ptbp(i).point_to_be_processed) Then
                step_size = points(ptbp(i).iT).step_Renamed  ' Added at 12/02/2012 (not defined at the Basic Version ?)
                new_rad = points(ptbp(i).iT).rad
                at_least_one_point_processed = True
                For j = 1 To ptbp(i).num_adj_ent
                    ie = ptbp(i).iadj_ent(j)
                    first_point_entity = entities1(ie).i_start_point
                    end_point_entity = entities1(ie).i_end_point

                    istart_point = first_point_entity
                    iend_point = end_point_entity
                    ' ang is the straight-line distance between the entity's two end points,
                    ' whatever the entity's type.
                    ang = Hypot(points(end_point_entity).y - points(first_point_entity).y, points(end_point_entity).x - points(first_point_entity).x)

                    ' An entity already at or below the T step needs no change, so it is skipped.
                    If (entities(ie).step_size <= step_size) Then
                        GoTo 1499
                    End If

                    ' The entity is too short to lose a piece of length new_rad and still keep two
                    ' steps, so only its step is lowered. For example, with rad 2 and step 1, any
                    ' entity of length 4 or less is left uncut.
                    If (ang <= new_rad + 2 * step_size) Then
                        entities(ie).step_size = step_size
                        GoTo 1499
                    End If

                    ' The new point is numbered from the shared counter and named P# plus a
                    ' six-digit number built by AddZerosInString.
                    i_new_point = i_new_point + 1 '### (per subregion)
                    num_points = num_points + 1
                    points(num_points).name = ("P#" & AddZerosInString(i_new_point, 6)).ToCharArray


                    first_point_entity = entities1(ie).i_start_point
                    end_point_entity = entities1(ie).i_end_point
                    ' A nonzero flag means point i is the entity's start, so the new point goes
                    ' new_rad along the entity from the start; otherwise it goes new_rad back from
                    ' the end. For example, with point i at (0,0), the far end at (10,0) and rad
                    ' 2, the new point lands at (2,0).
                    If (ptbp(i).start_point(j) <> 0) Then
                        angle = Atan2(points(end_point_entity).y - points(first_point_entity).y, points(end_point_entity).x - points(first_point_entity).x)
                        points(num_points).x = points(first_point_entity).x + new_rad * Math.Cos(angle)
                        points(num_points).y = points(first_point_entity).y + new_rad * Math.Sin(angle)
                    Else
                        angle = Atan2(points(first_point_entity).y - points(end_point_entity).y, points(first_point_entity).x - points(end_point_entity).x)
                        points(num_points).x = points(end_point_entity).x + new_rad * Math.Cos(angle)
                        points(num_points).y = points(end_point_entity).y + new_rad * Math.Sin(angle)
                    End If


                    points1(num_points).cd_point = False
                    points1(num_points).original_number = entities1(ie).original_number
                    StrCpy(points1(num_points).original_name, entities1(ie).original_name)

                    ' A second name character of $ or ~ counts the entity with i_new_segment, and
                    ' its new piece is later named L$. Any other entity counts toward
                    ' i_new_boundent and gets an L# name.
                    If (Mid(New String(entities(ie).name), 2, 1) = "$") Or (Mid(New String(entities(ie).name), 2, 1) = "~") Then
                        i_new_segment = i_new_segment + 1
                    Else
                        i_new_boundent = i_new_boundent + 1
                    End If
                    'Adjust ie:
                    num_entities = num_entities + 1
                    If (ptbp(i).start_point(j) <> 0) Then
                        entities1(ie).i_start_point = num_points
                        StrCpy(entities(ie).start_point, points(num_points).name)
                    Else
                        entities1(ie).i_end_point = num_points
                        StrCpy(entities(ie).end_point, points(num_points).name)
                    End If

                    If ptbp(i).start_point(j) <> 0 Then
                        StrCpy(entities(num_entities).start_point, points(i).name)
                        entities1(num_entities).i_start_point = i
                        StrCpy(entities(num_entities).end_point, points(num_points).name)
                        entities1(num_entities).i_end_point = num_points
                    Else
                        StrCpy(entities(num_entities).start_point, points(num_points).name)
                        entities1(num_entities).i_start_point = num_points
                        StrCpy(entities(num_entities).end_point, points(i).name)
                        entities1(num_entities).i_end_point = i
                    End If
                    entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY
                    entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    ' The new piece, of length new_rad, gets a step just over the T point's step.
                    entities(num_entities).step_size = step_size * 1.00001

                    If Mid(New String(entities(ie).name), 2, 1) = "$" Or Mid(New String(entities(ie).name), 2, 1) = "~" Then
                        entities(num_entities).name = ("L$" & AddZerosInString(i_new_segment, 6)).ToCharArray
                    Else
                        entities(num_entities).name = ("L#" & AddZerosInString(i_new_boundent, 6)).ToCharArray
                    End If

                    ' Carries the original number and name forward, so the new piece still maps
                    ' back to the source entity.
                    entities1(num_entities).original_number = entities1(ie).original_number
                    StrCpy(entities1(num_entities).original_name, entities1(ie).original_name)


                    ' Every subregion that lists the split entity, in its entity list or in a
                    ' sequence, must also list the new piece, or its boundary loop would skip the
                    ' cut-off part.
                    For jj = 1 To num_subregions
                        innodes = subregions(jj).num_ent_in_reg
                        For ise = 1 To innodes
                            ' A match is taken when the Not strcmp test pairs a listed name with
                            ' the split entity's name.
                            If (Not strcmp(subregions(jj).ent_name(ise), entities(ie).name)) Then
                                ' Once one of its entities is split, the subregion's ref value is
                                ' raised to at least 0.2.
                                If subregions(jj).ref < 0.2 Then
                                    subregions(jj).ref = 0.2
                                End If
                                subregions(jj).num_ent_in_reg = subregions(jj).num_ent_in_reg + 1
                                subregions(jj).CheckMemoryEnt()
                                StrCpy(subregions(jj).ent_name(subregions(jj).num_ent_in_reg), entities(num_entities).name)
                                subregions1(jj).sub_ent.i_ent_name(subregions(jj).num_ent_in_reg) = num_entities
                                ik = subregions(jj).num_ent_in_reg
                                ' The order is copied first because the rebuild below writes into
                                ' the same array and, after an insertion, runs one slot ahead of
                                ' the entries still to be read.
                                For iseed = 1 To ik - 1
                                    ibuffer(iseed) = subregions1(jj).i_ccw_order(iseed)
                                Next iseed
                                ' Entries for other entities keep their place, and the new piece
                                ' is inserted beside the split entity. istart_point and iend_point
                                ' still hold the endpoints from before the split.
                                iseed = 0
                                For je = 1 To ik - 1
                                    is_local = ibuffer(je)
                                    If Math.Abs(is_local) <> ie Then
                                        iseed = iseed + 1
                                        subregions1(jj).i_ccw_order(iseed) = ibuffer(je)
                                    Else
                                        ' A positive entry is traversed from start to end. If
                                        ' point i was the end, the new piece comes after the
                                        ' entity; if it was the start, the new piece comes before
                                        ' it.
                                        If is_local > 0 Then
                                            If iend_point = i Then
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = ibuffer(je)
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = num_entities
                                            ElseIf istart_point = i Then
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = num_entities
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = ibuffer(je)
                                            Else
                                                ' Point i is expected to be an endpoint of the split
                                                ' entity. If it is not, the routine reports it and
                                                ' returns at once, leaving later points unprocessed.
                                                messegef("Error(1) in add_TP.c\n")
                                                flag_good_ok = False
                                                Exit Sub
                                            End If
                                        Else
                                            ' A negative entry is traversed from end to start, so
                                            ' the placement is mirrored and the new piece is
                                            ' entered negated.
                                            If istart_point = i Then
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = ibuffer(je)
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = -num_entities
                                            ElseIf iend_point = i Then
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = -num_entities
                                                iseed = iseed + 1
                                                subregions1(jj).i_ccw_order(iseed) = ibuffer(je)
                                            Else
                                                messegef("Error(2) in add_TP.c\n")
                                                flag_good_ok = False
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Next je
                            End If
                        Next ise
                        ' In each sequence that holds the split entity, the new piece's name and
                        ' index are appended at the sequence's end. The scan of that sequence
                        ' stops at the first match.
                        For ise = 1 To subregions(jj).nseq
                            For i_ent_s = 1 To subregions(jj).seq(ise).num_ent_in_seq
                                If (Not strcmp(subregions(jj).seq(ise).ent_s_name(i_ent_s), entities(ie).name)) Then
                                    If subregions(jj).ref < 0.2 Then
                                        subregions(jj).ref = 0.2
                                    End If
                                    subregions(jj).seq(ise).num_ent_in_seq = subregions(jj).seq(ise).num_ent_in_seq + 1
                                    subregions(jj).seq(ise).CheckMemory()
                                    StrCpy(subregions(jj).seq(ise).ent_s_name(subregions(jj).seq(ise).num_ent_in_seq), entities(num_entities).name)
                                    subregions1(jj).seq_arr(ise).CheckMemory(subregions(jj).seq(ise).num_ent_in_seq)
                                    subregions1(jj).seq_arr(ise).i_ent_s(subregions(jj).seq(ise).num_ent_in_seq) = num_entities
                                    Exit For
                                End If
                            Next i_ent_s
                        Next ise
                    Next jj
1499:
                Next j
            End If
        Next i

    End Sub ' add_TP_points

    ''' <summary>
    ''' Clears every flag and count, then for each point whose name does not start with T looks for
    ''' a T point within 10·sqrt(DBL_EPSILON) of it, or one already tied to it both ways through
    ''' iTP.
    ''' </summary>
    Public Sub identify_T_points(ByRef Dist_T_Min As Double, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef ptbp() As Type_PTBP, ByRef num_entities As Integer, ByRef entities1() As Type_Entity1)
        For iT1 = 1 To num_points
            ptbp(iT1).point_to_be_processed = False
            ptbp(iT1).num_adj_ent = 0
        Next iT1

        For iT1 = 1 To num_points
            ptbp(iT1).iT = 0
            If Left(New String(points(iT1).name), 1) <> "T" Then
                For iT2 = 1 To num_points
                    If Left(New String(points(iT2).name), 1) = "T" Then
                        ' A T point whose radius is below the tolerance gets radius 0 and so can
                        ' never be paired. Otherwise, a step below the tolerance is set to 0,
                        ' which blocks pairing the same way.
                        If points(iT2).rad < 10 * sqrt(DBL_EPSILON) Then
                            points(iT2).rad = 0.0
                        Else
                            If points(iT2).step_Renamed < 10 * sqrt(DBL_EPSILON) Then
                                points(iT2).step_Renamed = 0.0
                            Else
                                ' The link is stored in both points' iTP fields, so a later call
                                ' pairs the two points again even if they have moved apart.
                                If Hypot(points(iT2).x - points(iT1).x, points(iT2).y - points(iT1).y) < 10 * sqrt(DBL_EPSILON) Or (points(iT2).iTP = iT1 And points(iT1).iTP = iT2) Then
                                    points(iT1).iTP = iT2
                                    ptbp(iT1).iT = iT2
                                    points(iT2).iTP = iT1
                                    ptbp(iT1).num_adj_ent = 0
                                    ' Every entity with this point as an end is listed.
                                    ' start_point holds -1 when the point is the entity's start
                                    ' and 0 when it is its end, and add_TP_points reads these
                                    ' values as nonzero and zero.
                                    For iet = 1 To num_entities
                                        le1 = entities1(iet).i_start_point
                                        le2 = entities1(iet).i_end_point
                                        If le1 = iT1 Then
                                            ptbp(iT1).num_adj_ent = ptbp(iT1).num_adj_ent + 1
                                            ' The arrays grow by one slot for each adjacent entity
                                            ' found.
                                            ReDim Preserve ptbp(iT1).iadj_ent(ptbp(iT1).num_adj_ent)
                                            ReDim Preserve ptbp(iT1).start_point(ptbp(iT1).num_adj_ent)
                                            ptbp(iT1).iadj_ent(ptbp(iT1).num_adj_ent) = iet
                                            ptbp(iT1).start_point(ptbp(iT1).num_adj_ent) = -1
                                            ptbp(iT1).point_to_be_processed = True
                                        ElseIf (le2 = iT1) Then
                                            ptbp(iT1).num_adj_ent = ptbp(iT1).num_adj_ent + 1
                                            ReDim Preserve ptbp(iT1).iadj_ent(ptbp(iT1).num_adj_ent)
                                            ReDim Preserve ptbp(iT1).start_point(ptbp(iT1).num_adj_ent)
                                            ptbp(iT1).iadj_ent(ptbp(iT1).num_adj_ent) = iet
                                            ptbp(iT1).start_point(ptbp(iT1).num_adj_ent) = 0
                                            ptbp(iT1).point_to_be_processed = True
                                        End If
                                    Next iet
                                    ' Only the first matching T point is used for each point.
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next iT2
            End If

            'The ptbp(%d).start_point(j) is a flag to indicate if T is starting or final point of the entity  %ie
        Next iT1
    End Sub

    ''' <summary>
    ''' One row per point: whether it has entities to split, their indices and end flags, and the
    ''' paired T point's index, which is 0 when there is none.
    ''' </summary>
    Public Structure Type_PTBP
        Dim point_to_be_processed As Boolean
        Dim num_adj_ent As Integer
        <Microsoft.VisualBasic.VBFixedArray(MAX_ADJ_ENT + 1)> Public iadj_ent() As Integer
        <Microsoft.VisualBasic.VBFixedArray(MAX_ADJ_ENT + 1)> Public start_point() As Integer
        Dim iT As Integer

        ''' <summary>
        ''' Sizes both arrays at MAX_ADJ_ENT + 1 slots; identify_T_points resizes them instead as
        ''' entries are added.
        ''' </summary>
        Public Sub Initialize()
            ReDim iadj_ent(MAX_ADJ_ENT + 1)
            ReDim start_point(MAX_ADJ_ENT + 1)
        End Sub
    End Structure
    ''' <summary>
    ''' add_TP_points passes this table by reference to identify_T_points to fill, then reads it.
    ''' </summary>
    Dim ptbp() As Type_PTBP
End Module
