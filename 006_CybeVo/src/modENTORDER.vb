' Orders the boundary entities of each subregion into one closed counter-clockwise chain, storing
' entity indices in subregions1(i).i_ccw_order with a negative sign where an entity is walked from
' its end point back to its start. entorder picks the opening entity of each subregion: either an
' arc whose circle bottom lies below every vertex, or else whichever of the two entities meeting
' at the lowest, then rightmost, vertex leaves it at the smaller direction angle, found with
' find_start_and_end and find_angle. find_seq then chains the remaining entities by shared point
' indices and checks that the chain closes. The entities1 point indices and the arc centres Xc, Yc
' must already be filled. The first failure sets ret_code and stops work on later subregions.
#Region "Imports"

Imports CybeVo.modESD
Imports CybeVo.modDataStructures
Imports CybeVo.modD_ANGLE

#End Region ' Imports

Friend Module modENTORDER

#Region "Private Variables"

    ''' <summary>
    ''' Oriented start and end coordinates of the first entity meeting the lowest vertex, filled by
    ''' find_start_and_end; these are module fields, so each subregion overwrites them.
    ''' </summary>
    Private X1start As Double
    Private Y1start As Double
    Private X1end As Double
    Private Y1end As Double
    Private angle1 As Double
    ''' <summary>
    ''' The same values for the second entity meeting the lowest vertex; angle1 and angle2 hold each
    ''' one's leaving direction from find_angle.
    ''' </summary>
    Private X2start As Double
    Private Y2start As Double
    Private X2end As Double
    Private Y2end As Double
    Private angle2 As Double

#End Region ' Private Variables

#Region "Public Methods"

    Public Function entorder(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef ret_code As Return_Code) As Boolean
        Dim entorder_pass As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim ient As Integer
        Dim i_start_point As Integer
        Dim i_end_point As Integer
        Dim icode As Integer
        Dim Ymin As Double
        Dim Xlow As Double
        Dim Ylow As Double
        Dim Xhigh As Double
        Dim Yhigh As Double
        Dim Xmin As Double
        Dim ptmin As Integer
        Dim ient1 As Integer
        Dim istart1 As Integer
        Dim iend1 As Integer
        Dim icode1 As Integer
        Dim ient2 As Integer
        Dim icode2 As Integer
        Dim i_start_or_end1 As Integer
        Dim i_start_or_end2 As Integer
        Dim next_start_point As Integer
        Dim ient_le As Integer
        Dim AngHighLim As Double
        Dim AngLowLim As Double
        Dim num_le As Integer
        Dim num_maxY As Integer
        Dim Xc_Le As Double
        Dim Yc_Le As Double
        Dim dY As Double
        Dim LinesAng As Double
        Dim dX As Double
        Dim y_for_le As Double
        Dim Angles() As Double

        entorder_pass = True
        ret_code = Return_Code.QG_SUCCESS

        For i = 1 To num_subregions

            ' Sentinel above any real coordinate, so the first endpoint examined becomes the
            ' lowest so far.
            Ymin = 1.0E+32

            For j = 1 To subregions(i).num_ent_in_reg

                ient = subregions1(i).sub_ent.i_ent_name(j)

                i_start_point = entities1(ient).i_start_point
                i_end_point = entities1(ient).i_end_point
                icode = entities(ient).Entity_Type
                Xlow = points(i_start_point).x
                Xhigh = points(i_end_point).x
                Ylow = points(i_start_point).y
                Yhigh = points(i_end_point).y

                If Ylow < Ymin Then
                    Ymin = Ylow
                    ptmin = i_start_point
                    Xmin = Xlow
                End If

                If Yhigh < Ymin Then
                    Ymin = Yhigh
                    ptmin = i_end_point
                    Xmin = Xhigh
                End If

            Next j

            ' Tie break on exact equality: among endpoints with y equal to Ymin, the largest x
            ' wins; e.g. vertices (0,0), (2,0) and (1,1) give ptmin at (2,0).
            For j = 1 To subregions(i).num_ent_in_reg

                ient = subregions1(i).sub_ent.i_ent_name(j)

                istart1 = entities1(ient).i_start_point
                iend1 = entities1(ient).i_end_point

                If points(istart1).y = Ymin And points(istart1).x > Xmin Then
                    Xmin = points(istart1).x
                    ptmin = istart1
                End If
                If points(iend1).y = Ymin And points(iend1).x > Xmin Then
                    Xmin = points(iend1).x
                    ptmin = iend1
                End If

            Next j

            ' Counts the entities touching ptmin and records the first two, with i_start_or_end 1
            ' when ptmin is the entity's start point and 2 when it is its end point.
            num_le = 0
            For j = 1 To subregions(i).num_ent_in_reg

                ient = subregions1(i).sub_ent.i_ent_name(j)
                istart1 = entities1(ient).i_start_point

                If istart1 = ptmin Then

                    num_le = num_le + 1
                    If num_le = 1 Then
                        ient1 = ient
                        i_start_or_end1 = 1
                        icode1 = entities(ient).Entity_Type
                    End If
                    If num_le = 2 Then
                        ient2 = ient
                        i_start_or_end2 = 1
                        icode2 = entities(ient).Entity_Type
                    End If

                Else
                    iend1 = entities1(ient).i_end_point
                    If iend1 = ptmin Then
                        num_le = num_le + 1
                        If num_le = 1 Then
                            ient1 = ient
                            i_start_or_end1 = 2
                            icode1 = entities(ient).Entity_Type
                        End If

                        If num_le = 2 Then
                            ient2 = ient
                            i_start_or_end2 = 2
                            icode2 = entities(ient).Entity_Type
                        End If
                    End If
                End If
            Next j

            ' A closed boundary needs exactly two entities at this vertex; any other count fails
            ' the call, and later subregions are left untouched.
            If num_le <> 2 Then

                entorder_pass = False
                ret_code = Return_Code.QG_CANNOT_ESTABLISH_BOUNDARY
                Exit For
            End If

            ' Angles(j) stays 1.0E+32 for lines and for arcs that miss the downward direction, so
            ' only qualifying arcs can beat Ymin in the next loop.
            ReDim Angles(subregions(i).num_ent_in_reg + 1)
            For j = 1 To subregions(i).num_ent_in_reg

                Angles(j) = 1.0E+32

                ient = subregions1(i).sub_ent.i_ent_name(j)
                icode = entities(ient).Entity_Type

                Select Case icode
                    Case Enum_Entity_Type.LINE_ENTITY
                        Continue For

                    ' For a counter-clockwise arc the sweep runs from the start point's direction
                    ' to the end point's; a clockwise arc swaps the two, so the low limit is
                    ' always where a counter-clockwise sweep begins.
                    Case Enum_Entity_Type.CCWA_ENTITY
                        i_start_point = entities1(ient).i_start_point
                        i_end_point = entities1(ient).i_end_point
                        Xc_Le = entities1(ient).Xc
                        Yc_Le = entities1(ient).Yc
                        AngLowLim = Atan2(points(i_start_point).y - Yc_Le, points(i_start_point).x - Xc_Le)
                        AngHighLim = Atan2(points(i_end_point).y - Yc_Le, points(i_end_point).x - Xc_Le)

                    Case Enum_Entity_Type.CWA_ENTITY
                        i_start_point = entities1(ient).i_start_point
                        i_end_point = entities1(ient).i_end_point
                        Xc_Le = entities1(ient).Xc
                        Yc_Le = entities1(ient).Yc
                        AngHighLim = Atan2(points(i_start_point).y - Yc_Le, points(i_start_point).x - Xc_Le)
                        AngLowLim = Atan2(points(i_end_point).y - Yc_Le, points(i_end_point).x - Xc_Le)
                End Select

                ' Unwrapping puts the high limit at or above the low limit; e.g. low 0.75π and
                ' high -0.75π becomes high 1.25π.
                If AngHighLim < AngLowLim Then
                    AngHighLim = AngHighLim + 2.0 * Math.PI
                End If

                ' The sweep passes the straight-down direction, tested at -0.5π and one turn later
                ' at 1.5π, so the arc's lowest point is the bottom of its circle.
                If ((AngLowLim < -0.5 * Math.PI And AngHighLim > -0.5 * Math.PI) _
           Or ((AngLowLim < 1.5 * Math.PI And AngHighLim > 1.5 * Math.PI))) _
           Then

                    ' The radius is measured from the centre to the end point; centre (0,5) and
                    ' end (3,1) give 5, so the bottom lies at y = 0.
                    dY = points(i_end_point).y - Yc_Le
                    dX = points(i_end_point).x - Xc_Le
                    LinesAng = Hypot(dY, dX)
                    y_for_le = Yc_Le - LinesAng

                    Angles(j) = y_for_le

                End If

            Next j

            ' Picks the arc whose bottom lies strictly below the lowest vertex and below every
            ' earlier such arc; num_maxY keeps its list position j for find_seq.
            ient_le = 0
            For j = 1 To subregions(i).num_ent_in_reg
                If Angles(j) < Ymin Then
                    Ymin = Angles(j)
                    ient_le = subregions1(i).sub_ent.i_ent_name(j)
                    num_maxY = j
                End If
            Next j

            ReDim Angles(0)

            ' The arc itself opens the order: a counter-clockwise arc is walked start to end
            ' (positive), a clockwise one end to start (negative), so both run counter-clockwise
            ' around the centre.
            If ient_le <> 0 Then
                If entities(ient_le).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Then
                    subregions1(i).i_ccw_order(1) = ient_le
                    next_start_point = entities1(ient_le).i_end_point
                Else
                    subregions1(i).i_ccw_order(1) = -ient_le
                    next_start_point = entities1(ient_le).i_start_point
                End If

                If Not find_seq(i, next_start_point, num_maxY, entities1, subregions, subregions1, ret_code) Then
                    entorder_pass = False
                    Exit For
                End If

                ' Skips the vertex-based choice for this subregion.
                GoTo Label1
            End If

            ' Both candidates are oriented so their start coordinates are ptmin before their
            ' leaving directions are compared.
            Call find_start_and_end(i_start_or_end1, ient1, points, entities1, X1start, Y1start, X1end, Y1end)
            Call find_start_and_end(i_start_or_end2, ient2, points, entities1, X2start, Y2start, X2end, Y2end)

            angle1 = find_angle(i_start_or_end1, icode1, ient1, entities1, X1start, Y1start, X1end, Y1end)
            angle2 = find_angle(i_start_or_end2, icode2, ient2, entities1, X2start, Y2start, X2end, Y2end)

            ' The entity leaving ptmin at the smaller angle goes first, and equal angles keep the
            ' first candidate; its sign is positive when ptmin is its start point and negative
            ' when it is its end point.
            If angle2 < angle1 Then
                ient_le = ient2
                If i_start_or_end2 = 1 Then
                    subregions1(i).i_ccw_order(1) = ient_le
                    next_start_point = entities1(ient_le).i_end_point
                Else
                    subregions1(i).i_ccw_order(1) = -ient_le
                    next_start_point = entities1(ient_le).i_start_point
                End If
            Else
                ient_le = ient1
                If i_start_or_end1 = 1 Then
                    subregions1(i).i_ccw_order(1) = ient_le
                    next_start_point = entities1(ient_le).i_end_point
                Else
                    subregions1(i).i_ccw_order(1) = -ient_le
                    next_start_point = entities1(ient_le).i_start_point
                End If
            End If

            ' Finds the list position of the chosen entity, which find_seq marks as already
            ' placed.
            For j = 1 To subregions(i).num_ent_in_reg
                If (ient_le = subregions1(i).sub_ent.i_ent_name(j)) Then
                    num_maxY = j
                End If
            Next j

            If Not find_seq(i, next_start_point, num_maxY, entities1, subregions, subregions1, ret_code) Then
                entorder_pass = False
                Exit For
            End If

Label1:
        Next i

        Return entorder_pass
    End Function

    ''' <summary>
    ''' Copies an entity's endpoint coordinates so that Xstart, Ystart is the end chosen by
    ''' i_start_or_end: 1 keeps the stored direction, any other value swaps start and end.
    ''' </summary>
    Public Sub find_start_and_end(ByRef i_start_or_end As Integer, ByRef ient As Integer, ByRef points() As Type_Point, ByRef entities1() As Type_Entity1, ByRef Xstart As Double, ByRef Ystart As Double, ByRef Xend As Double, ByRef Yend As Double)

        If i_start_or_end = 1 Then
            Xstart = points(entities1(ient).i_start_point).x
            Ystart = points(entities1(ient).i_start_point).y
            Xend = points(entities1(ient).i_end_point).x
            Yend = points(entities1(ient).i_end_point).y
        Else
            Xend = points(entities1(ient).i_start_point).x
            Yend = points(entities1(ient).i_start_point).y
            Xstart = points(entities1(ient).i_end_point).x
            Ystart = points(entities1(ient).i_end_point).y
        End If

    End Sub

    ''' <summary>
    ''' Returns the direction in which an entity leaves Xstart, Ystart: a line uses its chord to
    ''' Xend, Yend, and an arc uses its tangent, the direction to the centre turned a quarter turn.
    ''' </summary>
    Public Function find_angle(ByRef i_start_or_end As Integer, ByRef i_type As Integer, ByRef ient As Integer, ByRef entities1() As Type_Entity1, ByRef Xstart As Double, ByRef Ystart As Double, ByRef Xend As Double, ByRef Yend As Double) As Double
        Dim angle As Double
        Dim center_beta As Double

        Select Case i_type
        Case Enum_Entity_Type.LINE_ENTITY
            angle = Atan2(Yend - Ystart, Xend - Xstart)
        Case Enum_Entity_Type.CCWA_ENTITY
            center_beta = Atan2(entities1(ient).Yc - Ystart, entities1(ient).Xc - Xstart)
            ' A counter-clockwise arc walked from its start travels counter-clockwise, so its
            ' tangent is the centre direction minus 0.5π; e.g. at (1,0) with centre (0,0) the
            ' centre direction π gives 0.5π, straight up.
            If i_start_or_end = 1 Then
                angle = center_beta - 0.5 * Math.PI
            End If
            If i_start_or_end = 2 Then
                angle = center_beta + 0.5 * Math.PI
            End If
        ' Signs are reversed because a clockwise arc walked from its start travels clockwise.
        Case Enum_Entity_Type.CWA_ENTITY
            center_beta = Atan2(entities1(ient).Yc - Ystart, entities1(ient).Xc - Xstart)
            If i_start_or_end = 1 Then
                angle = center_beta + 0.5 * Math.PI
            End If
            If i_start_or_end = 2 Then
                angle = center_beta - 0.5 * Math.PI
            End If
        End Select

        ' Negative results are shifted up one turn so both candidates compare on one scale; e.g.
        ' -0.25π becomes 1.75π.
        If angle < 0.0 Then
            angle = angle + 2.0 * Math.PI
        End If

        Return angle
    End Function

    ''' <summary>
    ''' Fills i_ccw_order(2..n) for subregion i, starting after the entity at list position j_le,
    ''' whose order entry the caller has already written and whose free end is next_start_point;
    ''' returns False with QG_SUBREGION_UNCLOSED if the chain cannot continue or does not return to
    ''' its first point.
    ''' </summary>
    Public Function find_seq(ByRef i As Integer, ByRef next_start_point As Integer, ByRef j_le As Integer, ByRef entities1() As Type_Entity1, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef ret_code As Return_Code) As Boolean
        Dim j As Integer
        Dim i_start_out As Integer
        Dim kk As Integer
        Dim ientfsq As Integer
        Dim numsq As Integer
        Dim ilast_done() As Boolean

        find_seq = True
        ' kk keeps the first entity so its starting point can be compared with the chain's final
        ' free end.
        kk = subregions1(i).sub_ent.i_ent_name(j_le)
        ReDim ilast_done(subregions(i).num_ent_in_reg + 1)
        For j = 1 To subregions(i).num_ent_in_reg
            ilast_done(j) = False
        Next j

        ilast_done(j_le) = True
        numsq = 1
216:
        ' Each match jumps back to the loop head, restarting the scan at j = 1, and a matching
        ' start is taken forward before the end is tested; e.g. with A p1→p2 first (next p2), B
        ' p3→p2 is added as -B (next p3), then C p3→p1 as +C (next p1).
        Do While numsq < subregions(i).num_ent_in_reg
            For j = 1 To subregions(i).num_ent_in_reg
                If Not ilast_done(j) Then
                    ientfsq = subregions1(i).sub_ent.i_ent_name(j)
                    If next_start_point = entities1(ientfsq).i_start_point Then
                        numsq = numsq + 1
                        subregions1(i).i_ccw_order(numsq) = ientfsq
                        ilast_done(j) = True
                        next_start_point = entities1(ientfsq).i_end_point
                        GoTo 216
                    End If
                    If next_start_point = entities1(ientfsq).i_end_point Then
                        numsq = numsq + 1
                        subregions1(i).i_ccw_order(numsq) = -ientfsq
                        ilast_done(j) = True
                        next_start_point = entities1(ientfsq).i_start_point
                        GoTo 216
                    End If
                End If
            Next j
            ' A full scan with no unplaced entity touching next_start_point means the chain cannot
            ' continue, so the subregion is reported unclosed.
            messegef("(In case FORMAT CAD another possible reason \n  for this message could be that E-entry(-ies) \n  appear(s) after H- or S- sequence(s) .)")
            ret_code = Return_Code.QG_SUBREGION_UNCLOSED
            find_seq = False
            Exit Function
        Loop

        ReDim ilast_done(0)
        ' The chain began at the first entity's start if it was walked forward, else at its end;
        ' in the example this is p1, matching the final next_start_point, so the chain closes.
        If subregions1(i).i_ccw_order(1) > 0 Then
            i_start_out = entities1(kk).i_start_point
        Else
            i_start_out = entities1(kk).i_end_point
        End If

        If i_start_out <> next_start_point Then
            find_seq = False
            ret_code = Return_Code.QG_SUBREGION_UNCLOSED
        End If

    End Function

#End Region ' Public Methods

End Module
