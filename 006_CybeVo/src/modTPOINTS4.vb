' Surrounds point i with a square hole of half-side rad centred on (x,y). It appends four corner
' points in counterclockwise order and four line entities joining them in a closed loop. It then
' adds a hole sequence of those lines to the subregion that holds point i, and a new subregion
' bounded by the same lines. Every added name carries the "~T" tag and a running counter, and the
' point names start with "P", so checks that look for a leading "T" do not treat them as T points.
' Counts and arrays are updated as it goes and are not rolled back when it returns False.
Option Strict On
Module modTPOINTS4
    ''' <summary>
    ''' Divisor tying Dist_T_Min to StepMinimum: after a call Dist_T_Min is at most StepMinimum /
    ''' 10, e.g. 0.2 for a minimum step of 2.
    ''' </summary>
    Const COEF_DIST_T_MIN As Double = 10.0
    ''' <summary>
    ''' Point i only supplies the subregion name that picks the host subregion; x, y and rad place
    ''' the corners, edge caps the line step, and every count, counter and array passed ByRef is
    ''' advanced in place for the caller.
    ''' </summary>
    Public Function tpoints4(ByRef i As Integer, ByRef x As Double, ByRef y As Double, _
        ByRef step_Renamed As Double, ByRef rad As Double, ByRef edge As Double, _
        ByRef num_points As Integer, ByRef i_new_point As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, _
        ByRef num_entities As Integer, ByRef i_new_entity As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, _
        ByRef num_subregions As Integer, ByRef i_new_hole As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, _
        ByRef StepMinimum As Double, ByRef Dist_T_Min As Double) As Boolean
        ' Names of the four square sides in loop order, kept so the hole sequence and the new
        ' subregion can list them in that same order.
        Dim l_name_base, L_name_part2, L_name_part3, L_name_part4 As String
        Dim i_sub As Integer
        Dim iseq As Integer
        Dim temp As String
        Dim message As String

        '   increment num_points & i_new_point
        num_points += 1
        i_new_point += 1
        If (num_points > MAX_POINTS) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If
        ' Grows points so that slot num_points exists; ReDim Preserve keeps the earlier points.
        If (UBound(points) < num_points) Then
            ReDim Preserve points(num_points)
        End If

        ' first extra point
        points(num_points).x = x - rad
        points(num_points).y = y - rad

        temp = "P~T" & AddZerosInString(i_new_point, 5)
        Call StrCpy(points(num_points).name, temp)
        Call StrCpy(points1(num_points).original_name, points(i).subregion_name) ' need for make_from_all

        points(num_points).iTP = 0
        ' first come first serve if additional point in corners
        For i_sub = 1 To num_subregions
            ' The host is the first subregion whose original_name matches the subregion_name of
            ' point i under the Not strcmp test used throughout.
            If (Not strcmp(points(i).subregion_name, subregions1(i_sub).original_name)) Then ' need for make_from_all
                points1(num_points).original_number = i_sub ' need for make_from_all
                Call StrCpy(points1(num_points).original_name, subregions1(i_sub).original_name) ' need for make_from_all
                Exit For
            End If

        Next i_sub
        ' When the loop finishes without Exit For, i_sub is num_subregions + 1, which is how a
        ' missing host is detected; the first corner has already been stored by then.
        If (i_sub > num_subregions) Then
            Return False
        End If
        '   next point
        ' second extra point

        num_points += 1
        i_new_point += 1
        If (num_points > MAX_POINTS) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If
        If (UBound(points) < num_points) Then
            ReDim Preserve points(num_points)
        End If
        points(num_points).x = x + rad
        points(num_points).y = y - rad

        temp = "P~T" & AddZerosInString(i_new_point, 5)
        Call StrCpy(points(num_points).name, temp)

        Call StrCpy(points1(num_points).original_name, points(i).subregion_name) ' need for make_from_all
        points(num_points).iTP = 0
        ' The remaining corners reuse the host index i_sub found for the first one.
        points1(num_points).original_number = i_sub ' need for make_from_all
        '   next point
        ' third extra point
        num_points += 1
        i_new_point += 1
        If (num_points > MAX_POINTS) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If
        If (UBound(points) < num_points) Then
            ReDim Preserve points(num_points)
        End If
        points(num_points).x = x + rad
        points(num_points).y = y + rad

        temp = "P~T" & AddZerosInString(i_new_point, 5)
        Call StrCpy(points(num_points).name, temp)

        Call StrCpy(points1(num_points).original_name, points(i).subregion_name) ' need for make_from_all
        points(num_points).iTP = 0
        points1(num_points).original_number = i_sub ' need for make_from_all
        '   next point
        ' fourth extra point
        num_points += 1
        i_new_point += 1
        If (num_points > MAX_POINTS) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If
        If (UBound(points) < num_points) Then
            ReDim Preserve points(num_points)
        End If
        points(num_points).x = x - rad
        points(num_points).y = y + rad

        temp = "P~T" & AddZerosInString(i_new_point, 5)
        Call StrCpy(points(num_points).name, temp)

        Call StrCpy(points1(num_points).original_name, points(i).subregion_name) ' need for make_from_all
        points(num_points).iTP = 0
        points1(num_points).original_number = i_sub ' need for make_from_all

        ' write the four lines of the square
        '   increment num_entities and i_new_entity
        num_entities += 1
        i_new_entity += 1
        If (num_entities > max_entities) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If
        L_name_part2 = "L~T" & AddZerosInString(i_new_entity, 5)
        Call StrCpy(entities(num_entities).name, L_name_part2)
        entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY

        ' The four corners sit at num_points - 3 through num_points, so this first side joins
        ' corners 1 and 2; the copied names and the i_start_point/i_end_point indices must refer
        ' to the same corners.
        Call StrCpy(entities(num_entities).start_point, points(num_points - 3).name)
        Call StrCpy(entities(num_entities).end_point, points(num_points - 2).name)
        entities1(num_entities).i_start_point = num_points - 3 ' need for boundaries
        entities1(num_entities).i_end_point = num_points - 2 ' need for boundaries

        entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED

        ' The step is capped just above half the edge: edge 4 and step 3 give 1.001 * 2 = 2.002,
        ' while step 1.5 stays 1.5; the same rule repeats for every side.
        If (step_Renamed > edge / 2.0) Then
            entities(num_entities).step_size = 1.001 * edge / 2.0
        Else
            entities(num_entities).step_size = step_Renamed
        End If

        Call StrCpy(entities1(num_entities).original_name, points(i).subregion_name) ' activate name swap - need for boundaries & entity coef for movpn
        entities1(num_entities).original_number = i_sub ' activate name swap - need for boundaries & entity coef for movpn


        num_entities += 1
        i_new_entity += 1
        If (num_entities > max_entities) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If

        L_name_part3 = "L~T" & AddZerosInString(i_new_entity, 5)
        Call StrCpy(entities(num_entities).name, L_name_part3)
        entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY

        Call StrCpy(entities(num_entities).start_point, points(num_points - 2).name)
        Call StrCpy(entities(num_entities).end_point, points(num_points - 1).name)
        entities1(num_entities).i_start_point = num_points - 2 ' need for boundaries
        entities1(num_entities).i_end_point = num_points - 1 ' need for boundaries

        entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
        If (step_Renamed > edge / 2.0) Then
            entities(num_entities).step_size = 1.001 * edge / 2.0
        Else
            entities(num_entities).step_size = step_Renamed
        End If

        Call StrCpy(entities1(num_entities).original_name, points(i).subregion_name) ' activate name swap - need for boundaries & entity coef for movpn
        entities1(num_entities).original_number = i_sub ' activate name swap - need for boundaries & entity coef for movpn


        num_entities += 1
        i_new_entity += 1
        If (num_entities > max_entities) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If

        L_name_part4 = "L~T" & AddZerosInString(i_new_entity, 5)
        Call StrCpy(entities(num_entities).name, L_name_part4)
        entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY

        Call StrCpy(entities(num_entities).start_point, points(num_points - 1).name)
        Call StrCpy(entities(num_entities).end_point, points(num_points).name)
        entities1(num_entities).i_start_point = num_points - 1 ' need for boundaries
        entities1(num_entities).i_end_point = num_points ' need for boundaries

        entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
        If (step_Renamed > edge / 2.0) Then
            entities(num_entities).step_size = 1.001 * edge / 2.0
        Else
            entities(num_entities).step_size = step_Renamed
        End If

        Call StrCpy(entities1(num_entities).original_name, points(i).subregion_name) ' activate name swap - need for boundaries & entity coef for movpn
        entities1(num_entities).original_number = i_sub ' activate name swap - need for boundaries & entity coef for movpn


        num_entities += 1
        i_new_entity += 1
        If (num_entities > max_entities) Then
            message = " Increase MAX_POINTS in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If

        l_name_base = "L~T" & AddZerosInString(i_new_entity, 5)
        Call StrCpy(entities(num_entities).name, l_name_base)
        entities(num_entities).Entity_Type = Enum_Entity_Type.LINE_ENTITY

        Call StrCpy(entities(num_entities).start_point, points(num_points).name)
        ' The last side runs from corner 4 back to corner 1, closing the loop.
        Call StrCpy(entities(num_entities).end_point, points(num_points - 3).name)
        entities1(num_entities).i_start_point = num_points ' need for boundaries
        entities1(num_entities).i_end_point = num_points - 3 ' need for boundaries

        entities(num_entities).Step_Definition = Enum_Step_Definition.STEP_DEFINED
        If (step_Renamed > edge / 2.0) Then
            entities(num_entities).step_size = 1.001 * edge / 2.0
        Else
            entities(num_entities).step_size = step_Renamed
        End If

        ' update StepMinimum and Dist_T_Min if necessary
        If StepMinimum > entities(num_entities).step_size Then
            StepMinimum = entities(num_entities).step_size
        End If
        ' Dist_T_Min is only ever lowered here; e.g. a StepMinimum of 2.002 gives it a ceiling of
        ' 0.2002.
        If (Dist_T_Min > StepMinimum / COEF_DIST_T_MIN) Then
            Dist_T_Min = StepMinimum / COEF_DIST_T_MIN
        End If

        Call StrCpy(entities1(num_entities).original_name, points(i).subregion_name) ' activate name swap - need for boundaries & entity coef for movpn
        entities1(num_entities).original_number = i_sub ' activate name swap - need for boundaries & entity coef for movpn

        '   add sequence
        subregions(i_sub).nseq = subregions(i_sub).nseq + 1
        i_new_hole = i_new_hole + 1

        subregions(i_sub).CheckMemorySeq()

        ' The limit is checked after CheckMemorySeq, so nseq stays incremented when it is
        ' exceeded.
        If (subregions(i_sub).nseq > MAX_SEQUENCES_PER_SUBREGION) Then
            message = "Increase MAX_SEQUENCES_PER_SUBREGION in 'qb_drv.h' .\n"
            Call messegef(message)
            Return False
        End If

        iseq = subregions(i_sub).nseq

        temp = "H~T" & AddZerosInString(i_new_hole, 5)
        Call StrCpy(subregions(i_sub).seq(iseq).name, temp)
        ' The hole sequence lists the four sides in loop order: corner 1 to 2, 2 to 3, 3 to 4, 4
        ' to 1.
        subregions(i_sub).seq(iseq).num_ent_in_seq = 4

        subregions(i_sub).seq(iseq).CheckMemory()

        Call StrCpy(subregions(i_sub).seq(iseq).ent_s_name(1), L_name_part2)
        Call StrCpy(subregions(i_sub).seq(iseq).ent_s_name(2), L_name_part3)
        Call StrCpy(subregions(i_sub).seq(iseq).ent_s_name(3), L_name_part4)
        Call StrCpy(subregions(i_sub).seq(iseq).ent_s_name(4), l_name_base)

        ' create a new subregion
        num_subregions = num_subregions + 1
        ' This overflow returns False without a message, after the sequence has already been added
        ' to the host.
        If (num_subregions > MAX_SUBREGIONS) Then
            Return False

        End If


        temp = "R~T" & AddZerosInString(i_new_hole, 5)
        Call StrCpy(subregions(num_subregions).name, temp)
        subregions(num_subregions).num_ent_in_reg = 4

        ' Sizes each per-side array to num_ent_in_reg, which is 4, so indices 1 to 4 are valid.
        ReDim Preserve subregions(num_subregions).ent_name(subregions(num_subregions).num_ent_in_reg)
        ReDim Preserve subregions1(num_subregions).i_ccw_order(subregions(num_subregions).num_ent_in_reg)
        ReDim Preserve subregions1(num_subregions).sub_ent.i_ent_name(subregions(num_subregions).num_ent_in_reg)


        Call StrCpy(subregions(num_subregions).ent_name(1), L_name_part2)
        ' Positive indices of the four new sides, oldest first, listed in the same order as
        ' ent_name.
        subregions1(num_subregions).i_ccw_order(1) = num_entities - 3 ' need for boundaries
        subregions1(num_subregions).sub_ent.i_ent_name(1) = num_entities - 3 ' need for boundaries
        Call StrCpy(subregions(num_subregions).ent_name(2), L_name_part3)
        subregions1(num_subregions).i_ccw_order(2) = num_entities - 2 ' need for boundaries
        subregions1(num_subregions).sub_ent.i_ent_name(2) = num_entities - 2 ' need for boundaries
        Call StrCpy(subregions(num_subregions).ent_name(3), L_name_part4)
        subregions1(num_subregions).i_ccw_order(3) = num_entities - 1 ' need for boundaries
        subregions1(num_subregions).sub_ent.i_ent_name(3) = num_entities - 1 ' need for boundaries
        Call StrCpy(subregions(num_subregions).ent_name(4), l_name_base)
        subregions1(num_subregions).i_ccw_order(4) = num_entities ' need for boundaries
        subregions1(num_subregions).sub_ent.i_ent_name(4) = num_entities ' need for boundaries

        subregions(num_subregions).ref = 0.0

        ' The new subregion inherits the host's original name and number, so it maps to the same
        ' original subregion as the host.
        Call StrCpy(subregions1(num_subregions).original_name, subregions1(i_sub).original_name) ' *.ori file
        subregions1(num_subregions).original_number = subregions1(i_sub).original_number ' *.ori file
        ' The new subregion starts with no hole sequences of its own.
        subregions(num_subregions).nseq = 0

        subregions(i_sub).ref = 0.0


        Return True
    End Function
End Module
