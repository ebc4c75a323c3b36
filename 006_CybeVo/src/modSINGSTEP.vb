' Refines four-sided subregions whose four boundary entities would each be discretised into a
' single segment. singstep matches each subregion's entity names to entities, finds their end
' points through Point_Number, and works out a segment count per entity, either as given or from
' its length and step size. When all four counts are 1, it orders the shared end points into a
' quadrilateral. If any point whose name starts with "T" lies inside that quadrilateral, all four
' entities are switched to two explicitly defined segments, changed in place through the ByRef
' arrays.
Option Explicit On
Option Infer On

Module modSINGSTEP

    Const ONE_STEP_OR_EVEN As Boolean = True
    ''' <summary>
    ''' Returns True once every subregion has been visited. If an entity end point cannot be found,
    ''' it returns its unassigned default of False at once, and changes already made to earlier
    ''' subregions stay in place. The per-side arrays sized 5 use only slots 1 to 4.
    ''' </summary>
    Function singstep(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, _
    ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean

        ' Tolerance in radians for deciding that the four corner terms of the quadrilateral add up
        ' to a full turn.
        Const SMALL_LIMIT As Double = 0.01
        Dim ent_name As String = vbNullString

        Dim sub_loc As Integer
        Dim iEnt_s As Integer
        Dim ka As Integer
        Dim num_entity_seg(5) As Integer
        Dim i_entity(5) As Integer
        Dim step_size(5) As Double
        Dim kk, i_start, i_end, kr0 As Integer
        Dim start_index(5) As Integer
        Dim end_index(5) As Integer

        ' kk is the smallest segment count an entity can receive.
        kk = 1
        Dim pa(5) As Type_Point
        Dim p0 As Type_Point
        Dim jpoint As Integer
        For sub_loc = 1 To num_subregions
            ' consider four-sided stand.
            If subregions(sub_loc).num_ent_in_reg = 4 Then
                For iEnt_s = 1 To subregions(sub_loc).num_ent_in_reg
                    ' consider diff entities on boundary of region containing singularity.
                    ent_name = subregions(sub_loc).ent_name(iEnt_s)
                    For ka = 1 To num_entities
                        ' This branch runs when strcmp returns False, the same result Point_Number
                        ' treats as a name match. If several entities match, the last one
                        ' overwrites the slots for iEnt_s.
                        If strcmp(entities(ka).name, ent_name) = False Then
                            i_entity(iEnt_s) = ka
                            ' check  direction of current single entity
                            i_start = Point_Number(entities(ka).start_point, num_points, points)
                            start_index(iEnt_s) = i_start
                            i_end = Point_Number(entities(ka).end_point, num_points, points)
                            end_index(iEnt_s) = i_end
                            ' A missing end point ends the whole function with the default False
                            ' result.
                            If i_start = 0 Or i_end = 0 Then Exit Function
                            ' step_size here holds the straight-line length between the entity's
                            ' end points, not its step.
                            step_size(iEnt_s) = Hypot(points(i_end).y - points(i_start).y, points(i_end).x - points(i_start).x)

                            Dim monitor As Enum_Step_Definition = entities(ka).Step_Definition
                            Select Case monitor
                                Case Enum_Step_Definition.SEGMENTS_DEFINED   'step size given explicitly in datain
                                    num_entity_seg(iEnt_s) = entities(ka).num_segments
                                Case Enum_Step_Definition.SEGMENT_DURING_DISCRET
                                    ' A length-to-step ratio at or below 1 gives one segment.
                                    ' Otherwise the 0.999 factor stops an exact multiple from
                                    ' gaining an extra segment before the +1. Length 10, step 3:
                                    ' Int(3.33)+1 = 4. Length 9, step 3: Int(2.997)+1 = 3, then
                                    ' raised to 4 below.
                                    If step_size(iEnt_s) / entities(ka).step_size <= kk Then
                                        kr0 = kk
                                    Else
                                        kr0 = CInt(Int(0.999 * step_size(iEnt_s) / entities(ka).step_size))
                                        kr0 = kr0 + 1
                                    End If
                                    If kr0 < kk Then kr0 = kk
                                    ' Counts above 1 are made even, while a count of 1 stays as it
                                    ' is, and that is the case the rest of the routine looks for.
                                    If kr0 > 1 Then
                                        If (kr0 \ 2) * 2 <> kr0 Then kr0 = kr0 + 1
                                    End If

                                    num_entity_seg(iEnt_s) = kr0
                            End Select
                        End If
                    Next
                Next iEnt_s

                ' The quadrilateral test runs only when every side would be a single segment;
                ' otherwise the subregion is left unchanged.
                If num_entity_seg(1) = 1 And num_entity_seg(3) = 1 Then
                    If num_entity_seg(2) = 1 And num_entity_seg(4) = 1 Then
                        ' pa(1) and pa(2) are the ends of the first entity. pa(3) is the far end
                        ' of whichever other entity meets pa(2); if more than one does, the last
                        ' one checked wins.
                        pa(1) = points(start_index(1)).Clone
                        pa(2) = points(end_index(1)).Clone
                        If end_index(1) = start_index(2) Then
                            pa(3) = points(end_index(2)).Clone
                        ElseIf end_index(1) = end_index(2) Then
                            pa(3) = points(start_index(2)).Clone
                        End If
                        If end_index(1) = start_index(3) Then
                            pa(3) = points(end_index(3)).Clone
                        ElseIf end_index(1) = end_index(3) Then
                            pa(3) = points(start_index(3)).Clone
                        End If
                        If end_index(1) = start_index(4) Then
                            pa(3) = points(end_index(4)).Clone
                        ElseIf end_index(1) = end_index(4) Then
                            pa(3) = points(start_index(4)).Clone
                        End If

                        ' The fourth corner comes from an entity whose start point differs from
                        ' both pa(2) and pa(3), which is a True strcmp result. Its start is taken
                        ' unless that start is pa(1), in which case its end is taken.
                        If strcmp(points(start_index(2)).name, pa(2).name) = True And strcmp(points(start_index(2)).name, pa(3).name) = True Then
                            If start_index(1) <> start_index(2) Then
                                pa(4) = points(start_index(2)).Clone
                            Else
                                pa(4) = points(end_index(2)).Clone
                            End If
                        ElseIf strcmp(points(start_index(3)).name, pa(2).name) = True And strcmp(points(start_index(3)).name, pa(3).name) = True Then
                            If start_index(1) <> start_index(3) Then
                                pa(4) = points(start_index(3)).Clone
                            Else
                                pa(4) = points(end_index(3)).Clone
                            End If
                        ElseIf strcmp(points(start_index(4)).name, pa(2).name) = True And strcmp(points(start_index(4)).name, pa(3).name) = True Then
                            If start_index(1) <> start_index(4) Then
                                pa(4) = points(start_index(4)).Clone
                            Else
                                pa(4) = points(end_index(4)).Clone
                            End If
                        End If
                        ' pa(0) is kept equal to pa(4), including after the swap below.
                        pa(0) = pa(4).Clone

                        ' Each d_angle term takes one corner with its two neighbours. If the four
                        ' terms do not add to 2π within SMALL_LIMIT, pa(2) and pa(4) are swapped,
                        ' which reverses the order of the corners around pa(1).
                        Dim [total] As Double = d_angle(pa(1).x, pa(1).y, pa(2).x, pa(2).y, pa(4).x, pa(4).y) + _
                               d_angle(pa(2).x, pa(2).y, pa(3).x, pa(3).y, pa(1).x, pa(1).y) + _
                               d_angle(pa(3).x, pa(3).y, pa(4).x, pa(4).y, pa(2).x, pa(2).y) + _
                               d_angle(pa(4).x, pa(4).y, pa(1).x, pa(1).y, pa(3).x, pa(3).y)
                        If Math.Abs([total] - 2.0 * Math.PI) > SMALL_LIMIT Then
                            p0 = pa(2).Clone
                            pa(2) = pa(4).Clone
                            pa(4) = p0.Clone
                            pa(0) = pa(4).Clone
                        End If
                        ' Only points whose names begin with "T" are tested, and the first one
                        ' that polypoin reports inside the four corners triggers the change.
                        For jpoint = 1 To num_points
                            If Left$(points(jpoint).name, 1) = "T" Then
                                If polypoin(4, pa, points(jpoint)) = Type_In_Or_Out.i Then
                                    GoTo Stop_step
                                End If
                            End If
                        Next jpoint
                        ' No such point lies inside, so Continue For moves to the next subregion
                        ' and skips the block below.
                        Continue For
Stop_step:
                        ' Every side counted 1 here, so all four entities become explicitly
                        ' defined with two segments each, written back through i_entity.
                        For iEnt_s = 1 To subregions(sub_loc).num_ent_in_reg
                            If num_entity_seg(iEnt_s) = 1 Then
                                entities(i_entity(iEnt_s)).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED
                                entities(i_entity(iEnt_s)).num_segments = 2
                            End If
                        Next iEnt_s
                    End If
                End If
            End If
        Next sub_loc
        singstep = True

    End Function

    ''' <summary>
    ''' Linear search by name over points 1 to num_points. It returns the first index for which
    ''' strcmp returns False. If none matches, it prints a message and returns 0, which makes
    ''' singstep stop.
    ''' </summary>
    Private Function Point_Number(ByRef pname As String, ByRef num_points As Integer, ByRef points() As Type_Point) As Integer
        Dim jpoint As Integer
        For jpoint = 1 To num_points
            If strcmp(pname, points(jpoint).name) = False Then
                Point_Number = jpoint
                Exit Function
            End If
        Next
        If jpoint > num_points Then
            messegef(" Point " & pname & " not found in the list of points.\n")
        End If
        Point_Number = 0
    End Function


End Module
